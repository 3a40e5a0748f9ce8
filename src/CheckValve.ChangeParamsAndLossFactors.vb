' Keeps a check valve's list of named constraints, applies changes to its model-specific
' parameters, and computes the size-dependent multipliers and piping correction factors that the
' solver reads. Constraint names live in a 1-based array with a separate count, and AddConstraint,
' FindConstraint and RemoveConstraint keep the two in step; RemoveConstraint expects an index
' already returned by FindConstraint. Multiplier curve points come in through
' AddLossMultiplier_Arrow, SetLossMultDiamUnitFactor sets the diameter scale, and the four
' Get...FromDiameter lookups read that curve. UpdateLossFactor ties these together: it caches each
' multiplier for the valve's diameter, passes the scaled CdA to the parent junction and, for Cv or
' Kv losses, derives FP and XtpSolver from the neighbouring pipe diameters.
#Region "Imports"

#End Region

Partial Class CheckValve

#Region "Properties"


#End Region

#Region " Methods "
    ''' <summary>
    ''' Scans slots 1 through mvarNumConstraints, since slot 0 never holds a name, and stops at the
    ''' first exact match, so with duplicate names the lowest index is reported. ConstraintIndex is
    ''' written only on a match; on a miss it keeps the caller's value and the function returns
    ''' False. With a count of zero the loop body never runs.
    ''' </summary>
    Public Function FindConstraint(ByRef ConstraintName As String, Optional ByRef ConstraintIndex As Integer = 0) As Boolean ';returns TRUE if specified constraint exists
        Dim idx As Integer

        ' When EXE_Mode is set, a runtime error skips to the next statement instead of raising, so
        ' a failed lookup still falls through to returning the current Exists value; the other
        ' methods guarded this way behave the same.
        If EXE_Mode Then On Error Resume Next

        Dim Exists As Boolean
        Exists = False

        For idx = 1 To mvarNumConstraints
            If mvarConstraintName(idx) = ConstraintName Then
                Exists = True
                ConstraintIndex = idx
                Exit For
            End If
        Next

        FindConstraint = Exists

    End Function

    ''' <summary>
    ''' Shifts every later name down one slot, blanks the slot left over and shrinks the array by
    ''' one. Example with three names and ConstraintIndex 1: slot 1 takes slot 2, slot 2 takes slot
    ''' 3, the loop leaves idx at 3, slot 3 is cleared, the count becomes 2 and the array is resized
    ''' to 0..2.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        If EXE_Mode Then On Error Resume Next

        Dim idx As Integer

        'NOTE - Call the FindConstraint routine and pass the call back a valid argument for ConstraintIndex before calling this Function.

        If ConstraintIndex < mvarNumConstraints Then
            For idx = ConstraintIndex To mvarNumConstraints - 1
                'move constraints up by one start ConstraintIndex
                mvarConstraintName(idx) = mvarConstraintName(idx + 1)
            Next idx
        End If

        ' After a completed loop idx equals the old count, so the last slot is blanked just before
        ' ReDim drops it. When ConstraintIndex is already the last entry, the loop is skipped, idx
        ' stays 0 and the unused slot 0 is cleared instead.
        mvarConstraintName(idx) = ""
        mvarNumConstraints = mvarNumConstraints - 1

        'resize constraint array
        ReDim Preserve mvarConstraintName(0 To mvarNumConstraints)

    End Function

    ''' <summary>
    ''' Each branch copies the current field into CurSingleVal or CurIntVal, lets CommonNumbers
    ''' combine it with the new value according to ChangeCode and report an error, and writes the
    ''' result back only when no error comes out. A parameter that does not belong to the current
    ''' inertia model or loss type returns chngerrParamConflict and leaves the value as it was. An
    ''' unknown ID returns chngerrInvalidParamID.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As APISetInfo = Nothing, Optional ByVal NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        'this routine handles checkvalve specific parameter changes from the API
        '  returns an error code if change is not acceptable
        '  returns with no error if change is OK

        If EXE_Mode Then On Error Resume Next

        Dim CurSingleVal As Single
        Dim CurIntVal As Integer

        Dim ReturnErr As ChangeObjErrorEnum
        ReturnErr = ChangeObjErrorEnum.chngerrNone


        Select Case PrameterID
            Case ChangeParamsEnum.prmPipeSpecialCond
                ' Only checks that the integer is 0, 1 or 2, and no field is changed by this
                ' branch; for example, 3 returns chngerrParamValueInvalid.
                Select Case NewIntParam
                    Case 0, 1, 2
                        ReturnErr = ChangeObjErrorEnum.chngerrNone
                    Case Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                End Select
            Case ChangeParamsEnum.prmPipeOptLevel
                ' A valve whose flag is still optNotSet rejects any change. Otherwise the combined
                ' integer must come out as optCustomCurve, optCurveFit or optNone to be stored;
                ' any other result is reported invalid and OptimizeFlag stays as it was.
                If OptimizeFlag <> OptimizationType.optNotSet Then
                    CurIntVal = OptimizeFlag
                    CommonNumbers.ChangeIntegerValue(ChangeCode, NewIntParam, CurIntVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        Select Case CurIntVal
                            Case OptimizationType.optCustomCurve, OptimizationType.optCurveFit
                                OptimizeFlag = CurIntVal
                            Case OptimizationType.optNone
                                OptimizeFlag = CurIntVal
                            Case Else
                                ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End Select
                    End If
                Else
                    ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                End If

            Case ChangeParamsEnum.prmJctCheckVlvLossValue
                Select Case LossType
                    Case LossTypeEnum.lossKLUnits, LossTypeEnum.lossCvUnits, GlobalDeclarations.LossTypeEnum.lossKvUnits
                        CurSingleVal = LossValueUser
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            ' Positive values are stored for all three loss types, but zero only
                            ' for K units. For example, a Cv of 0 is rejected as invalid while a K
                            ' of 0 is accepted, and negative results always fail.
                            If CurSingleVal > 0 Then
                                LossValueUser = CurSingleVal
                            ElseIf CurSingleVal = 0 And LossType = LossTypeEnum.lossKLUnits Then
                                LossValueUser = CurSingleVal
                            Else
                                ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmJctCheckVlvFBArea
                ' The swing and translating-disk models hold separate disk area fields, so the
                ' same parameter ID writes a different field depending on ValveInertiaModel.
                Select Case ValveInertiaModel
                    Case checkvalveInertiaType.SwingCheck
                        CurSingleVal = DiskAreaUser
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            DiskAreaUser = CurSingleVal
                        Else
                            ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case checkvalveInertiaType.TranslatingDisk
                        CurSingleVal = DiskAreaUser_Trans
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            DiskAreaUser_Trans = CurSingleVal
                        Else
                            ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        'set error msg (conflict) - skip add if there is an error
                        ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmJctCheckVlvEstVelDecelerationInterval
                ' The deceleration window applies only to the close-on-deceleration model.
                If ValveInertiaModel = checkvalveInertiaType.CloseOnDeceleration Then
                    CurSingleVal = DecelWindowSize
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        DecelWindowSize = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvFBSwingDistanceToCG
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    CurSingleVal = LengthToCGUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        LengthToCGUser = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvCustomVelForwardCloseVelocity
                ' Units are resolved before the model check. A missing or "None" units string
                ' keeps the existing units and falls back to the solver's velocity units only when
                ' none are set, while an explicit string overwrites them. So the units can change
                ' even when the value itself is rejected as a conflict.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(CloseVelocityUnits) Then
                        CloseVelocityUnits = SolverUnits(VELOCITY_UNITS)
                    End If
                Else
                    CloseVelocityUnits = NewUnitsParam
                End If

                If ValveInertiaModel = checkvalveInertiaType.Traditional Then
                    CurSingleVal = CloseVelocity
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        CloseVelocity = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvFBSwingInertia
                ' Uses the same units handling as the close velocity branch, with the solver's
                ' inertia units as the fallback.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(DiskInertiaUserUnits) Then
                        DiskInertiaUserUnits = SolverUnits(INERTIA_UNITS)
                    End If
                Else
                    DiskInertiaUserUnits = NewUnitsParam
                End If
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck Then
                    CurSingleVal = DiskInertiaUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        DiskInertiaUser = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvFBTransMaxLength
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    CurSingleVal = MaxTravelLengthUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        MaxTravelLengthUser = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvEstVelMinVelocityToOpen
                ' Uses the same units handling, with the solver's velocity units as the fallback.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(MinFullOpenVelocityUserUnits) Then
                        MinFullOpenVelocityUserUnits = SolverUnits(VELOCITY_UNITS)
                    End If
                Else
                    MinFullOpenVelocityUserUnits = NewUnitsParam
                End If
                ' This value applies only when the close-on-deceleration model and non-dimensional
                ' performance data are both selected; a mismatch in either gives a conflict.
                If ValveInertiaModel = checkvalveInertiaType.CloseOnDeceleration And _
                  PerformanceDataType = checkvalvePerformanceDataType.NonDimensional Then
                    CurSingleVal = MinFullOpenVelocityUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        MinFullOpenVelocityUser = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvCustomVelPressureToOpen
                ' Uses the same units handling, with the solver's pressure units as the fallback.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(DeltaPressureUnits) Then
                        DeltaPressureUnits = SolverUnits(PRESSURE_UNITS)
                    End If
                Else
                    DeltaPressureUnits = NewUnitsParam
                End If
                If ValveInertiaModel = checkvalveInertiaType.Traditional Then
                    CurSingleVal = DeltaPressure
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        DeltaPressure = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvFBSpringConst
                Select Case ValveInertiaModel
                    Case checkvalveInertiaType.SwingCheck
                        ' For the swing model the spring constant can be changed only once its
                        ' units are set, otherwise a conflict is returned; the translating-disk
                        ' branch has no such requirement.
                        If UnitsExist(SpringConstantUserUnits) Then
                            'must already have units set to change value
                            CurSingleVal = SpringConstantUser
                            CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                            If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                                SpringConstantUser = CurSingleVal
                            Else
                                ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        Else
                            'set error msg (conflict) - skip add if there is an error
                            ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                        End If
                    Case checkvalveInertiaType.TranslatingDisk
                        CurSingleVal = SpringConstantUser_Trans
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            SpringConstantUser_Trans = CurSingleVal
                        Else
                            ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        'set error msg (conflict) - skip add if there is an error
                        ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case ChangeParamsEnum.prmJctCheckVlvFBTransSpringForce
                ' Uses the same units handling, with the solver's force units as the fallback.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(ValveClosedForceUserUnits) Then
                        ValveClosedForceUserUnits = SolverUnits(FORCE_UNITS)
                    End If
                Else
                    ValveClosedForceUserUnits = NewUnitsParam
                End If
                If ValveInertiaModel = checkvalveInertiaType.TranslatingDisk Then
                    CurSingleVal = ValveClosedForceUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        ValveClosedForceUser = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvFBSwingSpringTorque
                ' Uses the same units handling, with the solver's torque units as the fallback.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(ValveClosedTorqueUserUnits) Then
                        ValveClosedTorqueUserUnits = SolverUnits(TORQUE_UNITS)
                    End If
                Else
                    ValveClosedTorqueUserUnits = NewUnitsParam
                End If
                ' The swing closing torque shares the spring constant's units precondition, so a
                ' swing valve without spring constant units reports a conflict here as well.
                If ValveInertiaModel = checkvalveInertiaType.SwingCheck And UnitsExist(SpringConstantUserUnits) Then
                    'Care about user supplied units only for swing type, others will be calculated from given angGain
                    CurSingleVal = ValveClosedTorqueUser
                    CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                    If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                        ValveClosedTorqueUser = CurSingleVal
                    Else
                        ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                    End If
                Else
                    'set error msg (conflict) - skip add if there is an error
                    ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End If

            Case ChangeParamsEnum.prmJctCheckVlvFBWeight
                ' Disk weight, like disk area, is kept in separate fields for the swing and
                ' translating-disk models.
                Select Case ValveInertiaModel
                    Case checkvalveInertiaType.SwingCheck
                        CurSingleVal = DiskWeightUser
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            DiskWeightUser = CurSingleVal
                        Else
                            ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case checkvalveInertiaType.TranslatingDisk
                        CurSingleVal = DiskWeightUser_Trans
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            DiskWeightUser_Trans = CurSingleVal
                        Else
                            ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                        End If
                    Case Else
                        'set error msg (conflict) - skip add if there is an error
                        ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            ' Xt is accepted only for Cv or Kv loss types and must be strictly positive. It is
            ' stored in RestrictedArea, the same field the CdA branch writes, and UpdateLossFactor
            ' reads it back as the base Xt for those loss types.
            Case ChangeParamsEnum.prmJctCheckVlvXt
                'special check to determine the correct model so we set the proper vars
                Select Case LossType
                    Case LossTypeEnum.lossCvUnits, LossTypeEnum.lossKvUnits
                        CurSingleVal = RestrictedArea
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            If CurSingleVal > 0 Then
                                RestrictedArea = CurSingleVal
                            Else
                                ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case Else
                        'set error msg (conflict) - skip add if there is an error
                        ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End Select


            Case ChangeParamsEnum.prmJctCheckVlvCdA
                ' Uses the same units handling, with the solver's area units as the fallback.
                If NewUnitsParam Is Nothing Or NewUnitsParam = "None" Then
                    If Not UnitsExist(RestrictedAreaUnits) Then
                        RestrictedAreaUnits = SolverUnits(AREA_UNITS)
                    End If
                Else
                    RestrictedAreaUnits = NewUnitsParam
                End If
                ' CdA is accepted only for K or CdA loss types, is stored in RestrictedArea and
                ' must be strictly positive; 0 gives chngerrParamValueInvalid.
                Select Case LossType
                    Case LossTypeEnum.lossKLUnits, LossTypeEnum.lossCdA
                        CurSingleVal = RestrictedArea
                        CommonNumbers.ChangeSingleValue(ChangeCode, NewSingleParam, CurSingleVal, ReturnErr)
                        If ReturnErr = ChangeObjErrorEnum.chngerrNone Then
                            If CurSingleVal > 0 Then
                                RestrictedArea = CurSingleVal
                            Else
                                ReturnErr = ChangeObjErrorEnum.chngerrParamValueInvalid
                            End If
                        End If
                    Case Else
                        'set error msg (conflict) - skip add if there is an error
                        ReturnErr = ChangeObjErrorEnum.chngerrParamConflict
                End Select

            Case Else
                ReturnErr = ChangeObjErrorEnum.chngerrInvalidParamID
        End Select

        Return ReturnErr
    End Function

    ''' <summary>
    ''' Returns the input string unchanged.
    ''' </summary>
    Public Function RemoveNonCustomData(ByRef InString As String) As String
        'nothing left that needs to be removed
        'the input string is a run file
        If EXE_Mode Then On Error Resume Next

        Dim OutString As String

        OutString = InString

        '  Don't change out string anymore
        Return OutString


    End Function

    ''' <summary>
    ''' Nothing or empty names are ignored. Otherwise the count grows by one and the array is
    ''' resized to hold slot 0 plus one slot per name, so the new name sits at the index equal to
    ''' the new count. The name is stored trimmed and is not checked against existing names.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)
        'add name to the list of constraints assigned to the associated variable

        If EXE_Mode Then On Error Resume Next

        If String.IsNullOrEmpty(Name) Then
            Exit Sub
        End If

        mvarNumConstraints = mvarNumConstraints + 1

        ReDim Preserve mvarConstraintName(0 To mvarNumConstraints)
        mvarConstraintName(mvarNumConstraints) = Name.Trim()

    End Sub

    ''' <summary>
    ''' Appends one time/value point to the data container selected by Index; the index returned by
    ''' AddXYData is not kept.
    ''' </summary>
    Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
        'adds XY data point to a data container
        If EXE_Mode Then On Error Resume Next

        Dim idx As Integer

        With mvarTransientData(Index)
            idx = .AddXYData(Time, Trans, 1, -2, False)
        End With

    End Sub

    ''' <summary>
    ''' Each call adds one diameter row. The loss multiplier goes into series 1, and its returned
    ''' index links the other seven values in series 2 to 8 to that same point. The odd series hold
    ''' the multipliers read back by the Get...FromDiameter functions (1 loss, 3 CdA, 5 FL, 7 ID),
    ''' and the even series hold the paired actual values. FL and ID multipliers that are left out
    ''' default to 1.
    ''' </summary>
    Public Sub AddLossMultiplier_Arrow(ByVal Diam As Single, ByVal Multiplier As Single, ByVal LossActual As Single, ByVal CdAMultiplier As Single, ByVal CdAActual As Single, Optional ByVal FLMultiplier As Single = 1, Optional ByVal FLActual As Single = 1, Optional ByVal IDMultiplier As Single = 1, Optional ByVal IDActual As Single = 0)
        'use this method to set the points used in the size multiplier curve
        'This method is for Pressure Drop Curve
        If EXE_Mode Then On Error Resume Next

        Dim idx1 As Integer
        Dim idx2 As Integer

        With mvarLossMultipliers
            idx1 = .AddXYData(Diam, Multiplier, 1, -2, False)
            idx2 = .AddXYData(Diam, LossActual, 2, idx1, False)
            idx2 = .AddXYData(Diam, CdAMultiplier, 3, idx1, False)
            idx2 = .AddXYData(Diam, CdAActual, 4, idx1, False)
            idx2 = .AddXYData(Diam, FLMultiplier, 5, idx1, False)
            idx2 = .AddXYData(Diam, FLActual, 6, idx1, False)
            idx2 = .AddXYData(Diam, IDMultiplier, 7, idx1, False)
            idx2 = .AddXYData(Diam, IDActual, 8, idx1, False)
        End With

    End Sub

    ''' <summary>
    ''' Resets ZetaSum to 0 and FP to 1 on every call, so both stay neutral whenever the base area,
    ''' loss type or IDSolver rules out the full calculation. Returns at once, without touching
    ''' them, when ParentJctIndex is 0.
    ''' </summary>
    Public Sub UpdateLossFactor(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaInput)
        'solves for the equivalent resistance and C factor to define the Cv, Cd and Cdg for the check valve at given opening distance

        Dim LocalDiamFt As Single
        Dim BaseAreaRatio As Single
        Dim J1 As Single
        Dim J2 As Single
        Dim K1 As Single
        Dim K2 As Single
        Dim B1 As Single
        Dim B2 As Single
        Dim Sqcd As Single
        Dim Xk As Single
        Dim Kv_K As Single
        Dim ParentPipeIndex As Integer
        Dim SeqPipeIndex As Integer
        Dim Pipe1Index As Integer
        Dim Pipe2Index As Integer
        Dim Av_N As Single

        ' The sign of ParentJctIndex is dropped, and its absolute value indexes JctObj.
        ParentPipeIndex = Math.Abs(ParentJctIndex)
        If ParentPipeIndex = 0 Then
            Exit Sub
        End If
        ZetaSum = 0
        FP = 1

        If mvarBaseAreaSqFt > 0 Then

            BaseAreaRatio = JctObj(ParentPipeIndex).BaseAreaRatio
            ' Recovers the diameter in feet from the base area as D = sqrt(4A / ratio / pi). For
            ' example, an area of 0.7854 sq ft with a ratio of 1 gives a D of about 1 ft. Each
            ' multiplier is looked up once for this diameter and cached in its field.
            LocalDiamFt = CommonNumbers.Sqrt(4 * mvarBaseAreaSqFt / BaseAreaRatio / 3.1415927)  'only want to look up the size multiplier once and then use that result for CV and cd of valve
            mvarLossMultiplierValue = GetLossMultiplierFromDiameter(LocalDiamFt)
            ' A lookup can return 0 for negative curve values or a special flag value, so any
            ' result at or below zero is replaced with 1, the neutral factor.
            If mvarLossMultiplierValue <= 0 Then mvarLossMultiplierValue = 1
            mvarCdAMultiplierValue = GetCdAMultiplierFromDiameter(LocalDiamFt)
            If mvarCdAMultiplierValue <= 0 Then mvarCdAMultiplierValue = 1

            ' The junction receives the restricted area in square feet, already scaled by the CdA
            ' multiplier.
            JctObj(ParentPipeIndex).CdASolverSet(RestrictedAreaSqFt * mvarCdAMultiplierValue)
            mvarFLMultiplierValue = GetFLMultiplierFromDiameter(LocalDiamFt)
            If mvarFLMultiplierValue <= 0 Then mvarFLMultiplierValue = 1
            mvarIDMultiplierValue = GetIDMultiplierFromDiameter(LocalDiamFt)
            If mvarIDMultiplierValue <= 0 Then mvarIDMultiplierValue = 1

            If LossType = LossTypeEnum.lossCvUnits Or LossType = GlobalDeclarations.LossTypeEnum.lossKvUnits Then
                ' For Cv and Kv losses RestrictedArea holds Xt. The scaled Xt is also the starting
                ' XtpSolver, so it stays uncorrected if the piping calculation below is skipped.
                XtSolver = RestrictedArea * mvarCdAMultiplierValue
                XtpSolver = XtSolver

                K1 = 0
                K2 = 0
                Xk = 0
                Kv_K = 0

                ' The piping correction needs a positive valve ID. J1 and J2 start at the valve
                ' ID, which makes the diameter ratio 1 and the loss terms 0 for any side whose
                ' neighbour diameter does not replace it.
                If IDSolver > 0 Then
                    J1 = IDSolver
                    J2 = IDSolver
                    ' Pipe2Index stays 0 when the junction has only one pipe.
                    If JctObj(ParentPipeIndex).NumberOfPipes >= 1 Then Pipe1Index = PipeIndexFromTag(JctObj(ParentPipeIndex).PipeNumber(1))
                    If JctObj(ParentPipeIndex).NumberOfPipes = 2 Then Pipe2Index = PipeIndexFromTag(JctObj(ParentPipeIndex).PipeNumber(2))

                    ' The pipe with a nonnegative OutputFlowPipe becomes SeqPipeIndex, and the
                    ' other pipe's index is held in ParentPipeIndex, which from here on refers to
                    ' a pipe, not the junction.
                    If PipeObj(Pipe1Index).OutputFlowPipe >= 0 Then
                        SeqPipeIndex = Pipe1Index
                        ParentPipeIndex = Pipe2Index
                    Else
                        ParentPipeIndex = Pipe1Index
                        SeqPipeIndex = Pipe2Index
                    End If

                    With PipeObj(SeqPipeIndex)
                        ' J1 and J2 take the reduced solver diameters of the two neighbours,
                        ' assigned by the sign of the sequence pipe's OutputFlowPipe. A
                        ' ParentPipeIndex of 0 leaves that side at the valve ID.
                        If .OutputFlowPipe >= 0 Then
                            J1 = .IDFeet(diaChangeEnum.diaSolverReduced)
                            If ParentPipeIndex > 0 Then J2 = PipeObj(ParentPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                        Else
                            J2 = .IDFeet(diaChangeEnum.diaSolverReduced)
                            If ParentPipeIndex > 0 Then J1 = PipeObj(ParentPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced)
                        End If
                    End With
                    'get areas
                    If J1 > 0 Then
                        ' Example with a 0.5 ft valve between two 1 ft pipes: the ratio is 0.5, so
                        ' K1 = 0.5 * 0.75^2 = 0.28125, K2 = 0.5625 and Xk = Kv_K = 0.9375. A zero
                        ' neighbour diameter gives the limiting values instead: K1 = 0.5 with Xk =
                        ' 1, or K2 = 1 with Kv_K = 1.
                        K1 = 0.5 * ((1 - (IDSolver / J1) ^ 2) ^ 2)
                        Xk = 1 - (IDSolver / J1) ^ 4
                    Else
                        K1 = 0.5
                        Xk = 1
                    End If
                    If J2 > 0 Then
                        K2 = (1 - (IDSolver / J2) ^ 2) ^ 2
                        Kv_K = 1 - (IDSolver / J2) ^ 4
                    Else
                        K2 = 1
                        Kv_K = 1
                    End If

                    ' Equal neighbour diameters make Xk and Kv_K cancel, leaving ZetaSum = K1 +
                    ' K2, which is 0.84375 in the example. FP is recomputed only when ZetaSum is
                    ' positive.
                    ZetaSum = K1 + K2 + Xk - Kv_K
                    FP = 1
                    If ZetaSum > 0 Then
                        'The 890 and 1000 approximations for B1 and B2 are for when Cv expressed in GPM, and pressure in PSIG and specific gravity and IDFeet.
                        'Instead, we will use Q expressed in cfs, IDFT in feet and static pressure in ft-water, but DELP in p-water
                        B1 = 890
                        ' Sqcd carries the user Cv, or a Kv converted to Cv, scaled by the loss
                        ' multiplier. Av_N is the valve ID in inches, found by dividing feet by
                        ' 1/12; 0.5 ft gives 6.
                        Sqcd = LossValueUser * mvarLossMultiplierValue
                        If LossType = GlobalDeclarations.LossTypeEnum.lossKvUnits Then Sqcd = Kv_To_Cv(Sqcd)    'convert Kv to Cv for expression below
                        Av_N = IDSolver / 0.08333333
                        ' FP = 1 / sqrt(1 + ZetaSum / 890 * (Cv / d^2)^2). Continuing the example
                        ' with a Cv of 36 and d of 6 in: Cv / d^2 = 1, so FP = 1 / sqrt(1 +
                        ' 0.84375 / 890), about 0.99953.
                        FP = 1 / ((1 + ZetaSum / B1 * (Sqcd / Av_N ^ 2) ^ 2) ^ 0.5)
                        B2 = 1000
                        ' Divides Xt by FP squared and by 1 + Xt * (K1 + Xk) / 1000 * (Cv /
                        ' d^2)^2, which uses only the J1-side terms. With FP near 1 and a small Cv
                        ' / d^2, XtpSolver stays close to XtSolver.
                        XtpSolver = XtSolver / FP ^ 2 / (1 + XtSolver * (K1 + Xk) / B2 * (Sqcd / Av_N ^ 2) ^ 2)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Stores NewValue only for the Cv, Kv or K loss types; for any other loss type
    ''' mvarSolverLossValue keeps its previous value. Errors here are not trapped by EXE_Mode.
    ''' </summary>
    Public Sub SetSolverLossValue(ByRef NewValue As Double)
        Select Case LossType
            Case LossTypeEnum.lossCvUnits
                mvarSolverLossValue = NewValue
            Case GlobalDeclarations.LossTypeEnum.lossKvUnits
                mvarSolverLossValue = NewValue
            Case LossTypeEnum.lossKLUnits
                mvarSolverLossValue = NewValue
            Case Else
                'no valid loss value to pass
        End Select

    End Sub

    ''' <summary>
    ''' Converts the diameter in feet to the curve's X units with lossMultDiamUnitFactor, so
    ''' SetLossMultDiamUnitFactor must have run for the current curve units, and then interpolates
    ''' series 1. A result below the threshold from GetSpecialOutputFlags(0, True) is replaced by
    ''' GetSpecialOutputFlags(3, False), and other negative results become 0. UpdateLossFactor turns
    ''' any result at or below zero into 1.
    ''' </summary>
    Public Function GetLossMultiplierFromDiameter(ByRef LocalDiamFt As Single) As Single
        'returns the loss multiplier from the built in loss multiplier curve
        If EXE_Mode Then On Error Resume Next

        Dim TempDiamUnits As Single
        Dim TrySingle As Single

        TempDiamUnits = lossMultDiamUnitFactor * LocalDiamFt

        TrySingle = mvarLossMultipliers.GetInterpolatedValue(TempDiamUnits, 1, True, False, 0)
        If TrySingle < GetSpecialOutputFlags(0, True) Then
            GetLossMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        Else
            If TrySingle < 0 Then
                GetLossMultiplierFromDiameter = 0
            Else
                GetLossMultiplierFromDiameter = TrySingle
            End If
        End If

    End Function

    ''' <summary>
    ''' Uses the same conversion and fallbacks as GetLossMultiplierFromDiameter, reading series 5.
    ''' </summary>
    Public Function GetFLMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
        'returns the friction loss multiplier from the built in loss multiplier curve

        If EXE_Mode Then On Error Resume Next

        Dim TempDiamUnits As Single
        Dim TrySingle As Single

        TempDiamUnits = lossMultDiamUnitFactor * LocalDiamFt

        TrySingle = mvarLossMultipliers.GetInterpolatedValue(TempDiamUnits, 5, True, False, 0)
        If TrySingle < GetSpecialOutputFlags(0, True) Then
            GetFLMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        Else
            If TrySingle < 0 Then
                GetFLMultiplierFromDiameter = 0
            Else
                GetFLMultiplierFromDiameter = TrySingle
            End If
        End If

    End Function

    ''' <summary>
    ''' Uses the same conversion and fallbacks, reading series 7.
    ''' </summary>
    Public Function GetIDMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
        'returns the ID multiplier from the built in loss multiplier curve

        If EXE_Mode Then On Error Resume Next

        Dim TempDiamUnits As Single
        Dim TrySingle As Single

        TempDiamUnits = lossMultDiamUnitFactor * LocalDiamFt

        TrySingle = mvarLossMultipliers.GetInterpolatedValue(TempDiamUnits, 7, True, False, 0)
        If TrySingle < GetSpecialOutputFlags(0, True) Then
            GetIDMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        Else
            If TrySingle < 0 Then
                GetIDMultiplierFromDiameter = 0
            Else
                GetIDMultiplierFromDiameter = TrySingle
            End If
        End If

    End Function

    ''' <summary>
    ''' Uses the same conversion and fallbacks, reading series 3. UpdateLossFactor applies its
    ''' result both to the junction's CdA and to Xt.
    ''' </summary>
    Public Function GetCdAMultiplierFromDiameter(ByVal LocalDiamFt As Single) As Single
        'returns the CdAMultiplier from the built in loss multiplier curve
        If EXE_Mode Then On Error Resume Next

        Dim TempDiamUnits As Single
        Dim TrySingle As Single

        TempDiamUnits = lossMultDiamUnitFactor * LocalDiamFt

        TrySingle = mvarLossMultipliers.GetInterpolatedValue(TempDiamUnits, 3, True, False, 0)
        If TrySingle < GetSpecialOutputFlags(0, True) Then
            GetCdAMultiplierFromDiameter = GetSpecialOutputFlags(3, False)
        Else
            If TrySingle < 0 Then
                GetCdAMultiplierFromDiameter = 0
            Else
                GetCdAMultiplierFromDiameter = TrySingle
            End If
        End If

    End Function

    ''' <summary>
    ''' Reports the ID multiplier cached by UpdateLossFactor only when automated sizing is in use
    ''' and the cached value is positive; otherwise it reports 1, the neutral factor.
    ''' </summary>
    Public Property IDMultiplier() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarIDMultiplierValue > 0 Then
                    Return mvarIDMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
        Set(value As Single)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule as IDMultiplier, for the cached friction loss multiplier.
    ''' </summary>
    Public Property FLMultiplier() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarFLMultiplierValue > 0 Then
                    Return mvarFLMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
        Set(value As Single)
        End Set
    End Property

    ''' <summary>
    ''' Follows the same rule for the cached CdA multiplier.
    ''' </summary>
    Public ReadOnly Property CdAMultiplier() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarCdAMultiplierValue > 0 Then
                    Return mvarCdAMultiplierValue
                Else
                    Return 1
                End If
            Else
                Return 1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Sets the factor that turns a diameter in feet into the loss multiplier curve's X units. With
    ''' no units on the curve the factor is 1, and diameters are matched in feet. Call it whenever
    ''' the curve's units change and before any Get...FromDiameter lookup.
    ''' </summary>
    Public Sub SetLossMultDiamUnitFactor()
        With mvarLossMultipliers
            If UnitsExist(.XUnits) Then
                lossMultDiamUnitFactor = Convert_From_Feet(.XUnits)
            Else
                lossMultDiamUnitFactor = 1
            End If
        End With
    End Sub


#End Region

End Class
