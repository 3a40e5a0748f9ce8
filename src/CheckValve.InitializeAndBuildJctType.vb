' Sets up, saves and summarizes the junction-type data of a check valve. InitializeJctType resets
' every loss, transient, disk, lever and curve field to defaults, empties the design-requirement
' list through ClearConstraints, and hands the type name, pipe limit and special condition back
' through ByRef arguments. BuildJctTypeData writes those same fields as one comma-separated string
' in a fixed order, and can leave out the sizing, cost and transient groups. UpdateRawDataRefs
' keeps the raw-data manager's reference in step with whether the loss type uses a curve.
' FillJctTypePopUp turns the current values into numbered summary lines and stores how many it
' made in NumJctTypePopUpLines.
#Region "Imports"

Imports System.Text

#End Region

Partial Class CheckValve

    'boolean variables used to restrict
    'HGL tags that apply to a given JunctionType

    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
        '--------------------------------------------------------------
        'Initializes all the variables in the Junction Type instance.
        '--------------------------------------------------------------
        'Set constants to default values
        If EXE_Mode Then On Error Resume Next

        ' In EXE mode the On Error Resume Next above skips any assignment that fails, so the
        ' remaining defaults are still set.
        LoadFlag = False

        ' JctName and MaxNumPipes are ByRef outputs: the caller's variables receive this type's
        ' name and pipe limit rather than supplying them.
        JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes

        'Always initialize special condition to nothing
        SpcCond = ValveSpecialConditionValue.NoSpecialCondition

        'used for output tag
        LossType = ValveLossDataType.LossVsCv

        ' Pressure and flow types follow the current ParameterData choices, while their unit
        ' strings start as "None".
        PressureType = ParameterData.PressureType
        PressureUnits = "None"
        FlowType = ParameterData.FlowType
        FlowUnits = "None"

        MaxGraphX = -1
        CurveFitType = GeneralCurveFitType.Equation
        ' Five constants are kept. ReDim with upper bound NumCurveFitConsts - 1 = 4 gives indices
        ' 0 to 4, which the loop zeroes and BuildJctTypeData later writes in the same 0-based
        ' order.
        NumCurveFitConsts = 5
        ReDim mvarCurveFitConstant(NumCurveFitConsts - 1)
        Dim i As Integer
        For i = 0 To NumCurveFitConsts - 1
            mvarCurveFitConstant(i) = 0.0#
        Next i
        ValveState = ValveStateValue.Open
        AllowOpenInTransient = 0

        RestrictedArea = 0.0#
        RestrictedAreaUnits = "None"

        LossValueUser = 0.0#

        ' Base area defaults to the upstream pipe. With this choice FillJctTypePopUp shows a
        ' base-area line only when TypeFlag is 2.
        mvarBaseAreaType = BaseAreaTypeEnum.baseareaUpstream
        mvarBaseAreaValue = 0.0#
        mvarBaseAreaUnits = "None"
        mvarBaseAreaSqFt = 0.0#

        DeltaPressureType = ParameterData.PressureType
        DeltaPressure = 0.0#
        DeltaPressureUnits = "None"

        IDUnits = "None"
        FD = 0.0#
        FL = 0.0#
        ID = 0.0#

        ' The loss-multiplier set holds eight Y groups whose units are indexed 1 to 8.
        ' BuildJctTypeData embeds it whole through BuildDataSetData, and FillJctTypePopUp mentions
        ' it only once it has data points.
        mvarLossMultipliers = New RawDataSet
        With mvarLossMultipliers
            Call .ResetNumYGroups(8)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
            .YUnits(3) = "None"
            .YUnits(4) = "None"
            .YUnits(5) = "None"
            .YUnits(6) = "None"
            .YUnits(7) = "None"
            .YUnits(8) = "None"
        End With
        mvarLossMultiplierValue = 1

        ' Sizing is off and ClearConstraints empties the requirement names, so a freshly
        ' initialized type saves a constraint count of 0 with no names after it.
        mvarOptimizeFlag = OptimizeEnumValue.NoCalculation
        Call ClearConstraints()

        JctCostDBDesc = "NA"

        RefDensityType = refdensityEnum.NoCorrection
        RefDensityUserUnits = "None"

        PctDependentValues = DependentDataEnumValue.NotUsed
        ' Both entries of the repeat-transient pair and both transient data sets (indices 0 and 1)
        ' are reset together. Each set gets a single Y group, with X units taken from
        ' ParameterData.PreferredUnits(24).
        mvarRepeatTransient(0) = 0
        mvarRepeatTransient(1) = 0
        AbsoluteTime = TransientTimeEnumValue.Relative

        mvarTransientData(0) = New RawDataSet
        With mvarTransientData(0)
            Call .ResetNumYGroups(1)
            .XUnits = ParameterData.PreferredUnits(24)
            .YUnits(1) = "None"
        End With

        mvarTransientData(1) = New RawDataSet
        With mvarTransientData(1)
            Call .ResetNumYGroups(1)
            .XUnits = ParameterData.PreferredUnits(24)
            .YUnits(1) = "None"
        End With
        ' Closure velocity starts at 0 but with a preferred unit rather than "None". If UnitsExist
        ' accepts that unit, FillJctTypePopUp lists the zero value only when TypeFlag is 2.
        CloseVelocity = 0.0#
        CloseVelocityUnits = ParameterData.PreferredUnits(3)
        ValveInertiaModel = checkvalveInertiaType.Traditional

        ' Disk motion defaults are zero closed torque, an angle range of 0 to 90, horizontal
        ' orientation, and every user unit string set to "None".
        ValveClosedTorque = 0.0#
        ThetaMin = 0.0#
        ThetaMax = 90.0#
        ValveOrientationAngle = 0.0#
        ValveOrientationType = checkvalveOrientation.Horizontal
        DiskInertiaUserUnits = "None"
        LengthToCGUserUnits = "None"
        DiskAreaUserUnits = "None"
        DiskWeightUserUnits = "None"
        SpringConstantUserUnits = "None"
        ValveClosedTorqueUserUnits = "None"
        DynamicPerformanceDataSource = 0

        DiskWeightUserUnits_Trans = "None"
        DiskAreaUserUnits_Trans = "None"
        MaxTravelLengthUserUnits = "None"
        SpringConstantUserUnits_Trans = "None"
        ValveClosedForceUserUnits = "None"
        FluidMassUserUnits = "None"
        LeverCGLocationUserUnits = "None"
        LeverTotalInertiaUserUnits = "None"
        LeverTotalWeightUserUnits = "None"
        ' Both the user-entered values and the internal fields of the translating model (Ft, Ft2,
        ' Lbf, mass) are zeroed, so no value from earlier data survives a reinitialization.
        MaxTravelLengthFt = 0.0#
        DiskAreaFt2 = 0.0#
        DiskWeightLbf = 0.0#
        DiskMass = 0.0#
        SpringConstant = 0.0#
        ValveClosedSpringForce = 0.0#
        FullCloseLengthFt = 0.0#
        ZeroForceLengthFt = 0.0#
        LeverTotalWeightUser = 0.0#
        LeverCGLocationUser = 0.0#
        LeverTotalInertiaUser = 0.0#
        LeverAngle = -181
        ' The loss-versus-angle and Cv-versus-angle tables carry two Y groups each, and the
        ' translation tables carry one. Of these four, only the two loss tables are written by
        ' BuildJctTypeData.
        mvarValveLossVsTheta = New RawDataSet
        With mvarValveLossVsTheta
            Call .ResetNumYGroups(2)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
        End With
        ValveCvVsTheta = New RawDataSet
        With ValveCvVsTheta
            Call .ResetNumYGroups(2)
            .XUnits = "None"
            .YUnits(1) = "None"
            .YUnits(2) = "None"
        End With
        mvarValveLossVsTranslation = New RawDataSet
        With mvarValveLossVsTranslation
            Call .ResetNumYGroups(1)
            .XUnits = "None"
            .YUnits(1) = "None"
        End With
        ValveCvVsTranslation = New RawDataSet
        With ValveCvVsTranslation
            Call .ResetNumYGroups(1)
            .XUnits = "None"
            .YUnits(1) = "None"
        End With


        ' These capability flags are fixed for this junction type. It supports restricted area,
        ' constraints, cost data, special conditions and direction, but not pipe values, events,
        ' transient data or reference pressure.
        JctHasPipeValues = False
        JctHasRestrictedArea = True
        JctHasConstraints = True

        JctHasEvents = False
        JctHasCostData = True
        JctSupportsSpecialCondition = True
        JctSupportsTransientData = False
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False
        JctDirectionalType = True
        TransientSpecialCondition = ValveTransientSpecialConditionValue.NoSpecialCondition
        NumTransientOutput = 0
        NumTransientDataTypes = 0

        ' DecelNumCurveFitConsts is 0, so the loop below runs no times. The five slots from
        ' ReDim(4) already hold 0.0, and BuildJctTypeData writes only the count.
        DecelMaxGraphX = -1
        DecelCurveFitType = GeneralCurveFitType.Equation
        DecelNumCurveFitConsts = 0
        ReDim mvarDecelCurveFitConstant(4)
        For i = 0 To DecelNumCurveFitConsts - 1
            mvarDecelCurveFitConstant(i) = 0.0#
        Next i

        mvarDecelUserRawData = New RawDataSet
        With mvarDecelUserRawData
            .XUnits = "None"
            .YUnits(1) = "None"
        End With

    End Sub

    ''' <summary>
    ''' Constraint names are 1-based. An Index of 0 or less, or above mvarNumConstraints, is ignored
    ''' without notice, so right after ClearConstraints every rename does nothing.
    ''' </summary>
    Public Sub RenameConstraint(ByRef Index As Integer, ByRef NewName As String)
        If (Index > 0 And Index <= mvarNumConstraints) Then
            mvarConstraintName(Index) = NewName
        End If
    End Sub

    ''' <summary>
    ''' Sets the count to 0 and reallocates the name array with upper bound 1 (slots 0 and 1). ReDim
    ''' without Preserve discards every stored name. Slot 0 is never read by the loops here.
    ''' </summary>
    Public Sub ClearConstraints()
        mvarNumConstraints = 0
        ReDim mvarConstraintName(mvarNumConstraints + 1)
    End Sub

    ''' <summary>
    ''' The field order here is the save format. Every value is preceded by a comma, and the empty
    ''' first Append adds nothing, so the result starts with a comma. Variable-length lists are
    ''' written as a count followed by that many items. Passing CustomJctDataOnly = True drops the
    ''' sizing, constraint, cost and transient groups, which shifts the position of every later
    ''' field.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String
        '---------------------------------------------------------------------
        'Builds a string of data to be sent to the GUIConnection during save.
        '---------------------------------------------------------------------
        Dim i As Integer
        Dim JctData As New StringBuilder
        If EXE_Mode Then On Error Resume Next

        JctData.Append("")
        JctData.Append("," & CDecimalWrite(ToSTR(LossType)))
        JctData.Append("," & CDecimalWrite(ToSTR(PressureType)))
        JctData.Append("," & PressureUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(FlowType)))
        JctData.Append("," & FlowUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(MaxGraphX)))
        JctData.Append("," & CDecimalWrite(ToSTR(CurveFitType)))
        JctData.Append("," & CDecimalWrite(ToSTR(NumCurveFitConsts)))
        ' Example: with the default five constants, the count line above writes 5, and this loop
        ' then appends five zero values in index order 0 to 4.
        For i = 0 To NumCurveFitConsts - 1
            JctData.Append("," & CDecimalWrite(ToSTR(mvarCurveFitConstant(i))))
        Next i

        JctData.Append("," & CDecimalWrite(ToSTR(ValveState)))
        JctData.Append("," & CDecimalWrite(ToSTR(RestrictedArea)))
        JctData.Append("," & RestrictedAreaUnits.Trim) 'Restricted area units
        JctData.Append("," & CDecimalWrite(ToSTR(mvarUserLossValue)))
        JctData.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaType)))
        JctData.Append("," & CDecimalWrite(ToSTR(mvarBaseAreaValue)))
        JctData.Append("," & mvarBaseAreaUnits.Trim)
        JctData.Append("," & mvarLossMultipliers.BuildDataSetData(True))
        ' This group is written only for a full save. Together with the transient group below, it
        ' makes the full and custom-only layouts differ in field positions.
        If CustomJctDataOnly = False Then
            JctData.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            JctData.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
            For i = 1 To mvarNumConstraints
                ' Free-text names go through RemoveFluidComma instead of being appended raw like
                ' the unit strings, because the output is comma separated.
                JctData.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
            Next i
            JctData.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))
        End If
        JctData.Append("," & CDecimalWrite(ToSTR(DeltaPressureType)))
        JctData.Append("," & CDecimalWrite(ToSTR(DeltaPressure)))
        JctData.Append("," & DeltaPressureUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(FD)))
        JctData.Append("," & CDecimalWrite(ToSTR(FL)))
        JctData.Append("," & CDecimalWrite(ToSTR(ID)))
        JctData.Append("," & IDUnits.Trim)
        If CustomJctDataOnly = False Then
            JctData.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            JctData.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            ' Each transient data set serializes itself, units and points included, into this same
            ' string.
            JctData.Append("," & mvarTransientData(0).BuildDataSetData(True))
            JctData.Append("," & mvarTransientData(1).BuildDataSetData(True))
            JctData.Append("," & CDecimalWrite(ToSTR(CloseVelocity)))
            JctData.Append("," & CloseVelocityUnits.Trim)
        End If
        ' Enum-typed fields are converted with CInt so that their numeric value is stored.
        JctData.Append("," & CDecimalWrite(ToSTR(CInt(RefDensityType))))
        JctData.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
        JctData.Append("," & RefDensityUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(AllowOpenInTransient)))
        JctData.Append("," & CDecimalWrite(ToSTR(CInt(ValveInertiaModel))))
        JctData.Append("," & CDecimalWrite(ToSTR(DiskInertiaUser)))
        JctData.Append("," & DiskInertiaUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(LengthToCGUser)))
        JctData.Append("," & LengthToCGUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(DiskAreaUser)))
        JctData.Append("," & DiskAreaUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(DiskWeightUser)))
        JctData.Append("," & DiskWeightUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(SpringConstantUser)))
        JctData.Append("," & SpringConstantUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(ValveClosedTorqueUser)))
        JctData.Append("," & ValveClosedTorqueUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(ThetaMin)))
        JctData.Append("," & CDecimalWrite(ToSTR(ThetaMax)))
        JctData.Append("," & mvarValveLossVsTheta.BuildDataSetData(True))
        JctData.Append("," & CDecimalWrite(ToSTR(DynamicPerformanceDataSource)))
        JctData.Append("," & CDecimalWrite(ToSTR(CInt(ValveOrientationType))))
        JctData.Append("," & CDecimalWrite(ToSTR(ValveOrientationAngle)))
        JctData.Append("," & CDecimalWrite(ToSTR(DiskWeightUser_Trans)))
        JctData.Append("," & DiskWeightUserUnits_Trans.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(DiskAreaUser_Trans)))
        JctData.Append("," & DiskAreaUserUnits_Trans.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(MaxTravelLengthUser)))
        JctData.Append("," & MaxTravelLengthUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(SpringConstantUser_Trans)))
        JctData.Append("," & SpringConstantUserUnits_Trans.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(ValveClosedForceUser)))
        JctData.Append("," & ValveClosedForceUserUnits.Trim)
        JctData.Append("," & mvarValveLossVsTranslation.BuildDataSetData(True))
        JctData.Append("," & CDecimalWrite(ToSTR(CInt(FluidMassType))))
        JctData.Append("," & CDecimalWrite(ToSTR(FluidMassUser)))
        JctData.Append("," & FluidMassUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(CInt(PerformanceDataType))))
        JctData.Append("," & CDecimalWrite(ToSTR(MinFullOpenVelocityUser)))
        ' Only this unit string is checked for Nothing or empty before Trim. Calling Trim on
        ' Nothing would raise an error; here an empty field is written instead.
        JctData.Append("," & If(String.IsNullOrEmpty(MinFullOpenVelocityUserUnits), "", MinFullOpenVelocityUserUnits.Trim))
        JctData.Append("," & CDecimalWrite(ToSTR(DecelMaxGraphX)))
        JctData.Append("," & CDecimalWrite(ToSTR(DecelCurveFitType)))
        JctData.Append("," & CDecimalWrite(ToSTR(DecelNumCurveFitConsts)))
        ' Deceleration constants use the same count-then-values layout. With the default count of
        ' 0, nothing is appended here.
        For i = 0 To DecelNumCurveFitConsts - 1
            JctData.Append("," & CDecimalWrite(ToSTR(mvarDecelCurveFitConstant(i))))
        Next i
        JctData.Append("," & mvarDecelUserRawData.BuildDataSetData(True))
        JctData.Append("," & CDecimalWrite(ToSTR(DecelWindowSize)))
        JctData.Append("," & CDecimalWrite(ToSTR(LeverCGLocationUser)))
        JctData.Append("," & LeverCGLocationUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(LeverTotalWeightUser)))
        JctData.Append("," & LeverTotalWeightUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(LeverTotalInertiaUser)))
        JctData.Append("," & LeverTotalInertiaUserUnits.Trim)
        JctData.Append("," & CDecimalWrite(ToSTR(LeverAngle)))
        BuildJctTypeData = JctData.ToString()
    End Function
    ''' <summary>
    ''' RawDataKey is ByRef and may be rewritten, while an empty key is left alone. For the two
    ''' curve loss types, a reference for this junction and the current scenario is registered, and
    ''' a result of 0 resets the key to "None". For every other loss type, the reference is removed
    ''' and the key is reset to "None".
    ''' </summary>
    Public Sub UpdateRawDataRefs(ByRef RawDataKey As String, ByRef JctNumber As Integer)
        If EXE_Mode Then On Error Resume Next
        If Not EmptyString(RawDataKey) Then
            If LossType = ValveLossDataType.LossVsCurve Or LossType = ValveLossDataType.LossVsIntCurve Then
                Dim AddResult As Integer = RawDataManager.AddRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber, 1)
                If AddResult = 0 Then
                    RawDataKey = "None"
                End If
            Else
                Call RawDataManager.RemoveRawDataReference(RawDataKey, JctNumber, ScenarioMgr.CurrentNumber)
                RawDataKey = "None"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns a String array typed as Object. Lines fill indices 1 to Count and index 0 stays
    ''' empty. TypeFlag 2 gives the fullest listing, adding lines for default or unspecified values;
    ''' a TypeFlag of 0 or 1 mainly shows what has been set.
    ''' </summary>
    Public Function FillJctTypePopUp(ByVal TypeFlag As Integer, ByRef Parent As JunctionCommon) As Object
        '---------------------------------------------------------------------
        'Sets the JctTypePopUp array with a set of strings which briefly
        'describe the current data in this junction type.
        '---------------------------------------------------------------------
        If EXE_Mode Then On Error Resume Next

        Dim NoneString As String
        Dim NumPopUpLines As Integer
        Dim i, Count As Integer
        Dim sepCharacter As String

        ' Curve constants are joined by a separator that cannot clash with the decimal symbol. It
        ' is a comma normally, and a colon when the decimal symbol is itself a comma; for example,
        ' 1,5 and 2 would read "1,5:2".
        If DecimalSymbol <> GetSepTypeCharacter(sepTypeEnum.SepTypeComma) Then
            sepCharacter = GetSepTypeCharacter(sepTypeEnum.SepTypeComma)
        Else
            sepCharacter = GetSepTypeCharacter(sepTypeEnum.septypeColon)
        End If

        'First build the string describing the special condition
        NoneString = "Unspecified"

        'Initialize the array of popup strings
        NumPopUpLines = 27
        ' A bound of 27 gives 28 slots, 0 to 27. Count is incremented before every write, so slot
        ' 0 is never filled.
        Dim JctTypePopUp(NumPopUpLines) As String

        Count = 0
        ' Closed and Failed Open are always listed, while No Special Condition is listed only when
        ' TypeFlag is 2.
        Select Case Parent.SpecialCondition
            Case SpecialConditionValue.NoSpecialCondition
                'If a special condition exists, then set the popup string to match
                If (TypeFlag = 2) Then
                    Count = Count + 1
                    JctTypePopUp(Count) = "Special Condition: None"
                End If
            Case SpecialConditionValue.ClosedSpecified
                Count = Count + 1
                JctTypePopUp(Count) = "Special Condition: Closed"
            Case SpecialConditionValue.FailedOpenSpecified
                Count = Count + 1
                JctTypePopUp(Count) = "Special Condition: Failed Open"
        End Select

        'Next build the pop-up strings for the Loss Type Data
        Select Case LossType
            Case ValveLossDataType.LossVsCv, ValveLossDataType.Kv
                'Get the losses vs Cv
                If mvarUserLossValue >= 0.0# Then
                    Count = Count + 1
                    If LossType = ValveLossDataType.LossVsCv Then
                        JctTypePopUp(Count) = "Cv= " & ToSTR(mvarUserLossValue)
                    Else
                        JctTypePopUp(Count) = "Kv= " & ToSTR(mvarUserLossValue)
                    End If
                End If
                'Get the CdA min
                If mvarRestrictedArea >= 0.0# Then
                    Count = Count + 1
                    JctTypePopUp(Count) = "xT= " & ToSTR(mvarRestrictedArea)
                End If

                If TypeFlag = 2 Then
                    'FD
                    If FD >= 0.0# Then
                        Count = Count + 1
                        JctTypePopUp(Count) = "FD= " & ToSTR(FD)
                    End If
                    'FL
                    If FL >= 0.0# Then
                        Count = Count + 1
                        JctTypePopUp(Count) = "FL= " & ToSTR(FL)
                    End If
                    ' Whether the diameter line appears depends on IDUnits naming a unit, not on
                    ' the value of ID.
                    If UnitsExist(IDUnits) Then
                        Count = Count + 1
                        JctTypePopUp(Count) = "Valve Diameter= " & ToSTR(ID) & " " & GetCustomDisplayUnit(UnitFamilyEnum.LengthFamily, IDUnits)
                    End If
                End If

            Case ValveLossDataType.LossByKvalue
                If mvarUserLossValue >= 0.0# Then
                    Count = Count + 1
                    JctTypePopUp(Count) = "K= " & ToSTR(mvarUserLossValue)
                End If
            Case ValveLossDataType.LossVsCurve, ValveLossDataType.LossVsIntCurve
                Count = Count + 1
                JctTypePopUp(Count) = PopupCommonString(LossType, PressureType, FlowType, GetCustomDisplayUnit(GetPressureUnitFamily(), PressureUnits), GetCustomDisplayUnit(GetFlowUnitFamily(), FlowUnits))
                Count = Count + 1
                ' Fit type Equation or -2 lists the constants, and fit type 2 shows the
                ' interpolated label instead.
                If CurveFitType = GeneralCurveFitType.Equation Or CurveFitType = -2 Then
                    If NumCurveFitConsts = 0 Then
                        JctTypePopUp(Count) = "Constants= " & NoneString
                    Else
                        ' Constants are read through CurveFitConstant. The first is written alone
                        ' and each later one is prefixed with sepCharacter, so constants 3, 0.5
                        ' and 7 give "Constants= 3,0.5,7" when the separator is a comma.
                        JctTypePopUp(Count) = "Constants= " & ToSTR(CurveFitConstant(0))
                        For i = 1 To NumCurveFitConsts - 1
                            JctTypePopUp(Count) = JctTypePopUp(Count) & sepCharacter & ToSTR(CurveFitConstant(i))
                        Next i
                    End If
                ElseIf CurveFitType = 2 Then
                    JctTypePopUp(Count) = "Loss Data: X-Y Interpolated"
                End If

                ' Reference density is listed only when flow or pressure is given as velocity. No
                ' Correction is hidden when TypeFlag is 0, while the other two choices always
                ' show.
                If FlowType = AddPipeFlowValueEnum.Velocity Or PressureType = AddPipePressureLossTypeEnum.Velocity Then
                    Select Case RefDensityType
                        Case refdensityEnum.NoCorrection
                            If TypeFlag <> 0 Then
                                Count = Count + 1
                                JctTypePopUp(Count) = "Reference Density= No Correction"
                            End If
                        Case refdensityEnum.WaterAtSTP
                            Count = Count + 1
                            JctTypePopUp(Count) = "Reference Density= Water @STP"
                        Case refdensityEnum.UserSpecified
                            Count = Count + 1
                            JctTypePopUp(Count) = "Reference Density= " & RefDensityUserValue.ToString & " " & GetCustomDisplayUnit(UnitFamilyEnum.MassDensityUserPopupFamily, RefDensityUserUnits)
                    End Select
                End If

        End Select

        If TypeFlag = 2 Then
            If mvarLossMultipliers.NumDataPoints > 0 Then
                Count = Count + 1
                JctTypePopUp(Count) = "Losses Change with Diameter"
            End If
        End If

        'Next do the base area popup
        If mvarBaseAreaType = BaseAreaTypeEnum.baseareaUserArea Or mvarBaseAreaType = BaseAreaTypeEnum.baseareaUserDiameter _
                    Or TypeFlag = 2 Then
            Count = Count + 1
            Select Case mvarBaseAreaType
                Case BaseAreaTypeEnum.baseareaUserArea
                    JctTypePopUp(Count) = "Base Area= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(UnitFamilyEnum.AreaSIPopupFamily, mvarBaseAreaUnits)
                Case BaseAreaTypeEnum.baseareaUserDiameter
                    JctTypePopUp(Count) = "Base Diameter= " & ToSTR(mvarBaseAreaValue) & " " & GetCustomDisplayUnit(10, mvarBaseAreaUnits)
                Case BaseAreaTypeEnum.baseareaUpstream
                    If TypeFlag = 2 Then
                        JctTypePopUp(Count) = "Base Area= Upstream Pipe Area"
                    End If
                Case BaseAreaTypeEnum.baseareaDownstream
                    If TypeFlag = 2 Then
                        JctTypePopUp(Count) = "Base Area= Downstream Pipe Area"
                    End If
                Case BaseAreaTypeEnum.baseareaUpstreamReduced
                    If TypeFlag = 2 Then
                        JctTypePopUp(Count) = "Base Area= Upstream Pipe Area Reduced"
                    End If
                Case BaseAreaTypeEnum.baseareaDownstreamReduced
                    If TypeFlag = 2 Then
                        JctTypePopUp(Count) = "Base Area= Downstream Pipe Area Reduced"
                    End If
            End Select
        End If

        'Next get the closure velocity
        If UnitsExist(CloseVelocityUnits) And (CloseVelocity <> 0.0# Or TypeFlag = 2) Then
            Count = Count + 1
            JctTypePopUp(Count) = "Closure Velocity= " & ToSTR(CloseVelocity) & " " & GetCustomDisplayUnit(UnitFamilyEnum.LengthVelocityUserPopupFamily, CloseVelocityUnits)
        ElseIf TypeFlag = 2 Then
            Count = Count + 1
            JctTypePopUp(Count) = "Closure Velocity= " & NoneString
        End If

        ' The re-open pressure line appears only when transient features are shown and the
        ' traditional inertia model is selected. It reads Unspecified when DeltaPressureUnits are
        ' not recognized.
        If ShowTransientFeatures() And ValveInertiaModel = checkvalveInertiaType.Traditional Then
            Count = Count + 1
            JctTypePopUp(Count) = "Delta Pressure to Re-Open= "
            If UnitsExist(DeltaPressureUnits) Then
                JctTypePopUp(Count) = JctTypePopUp(Count) & ToSTR(DeltaPressure) & " " & GetCustomDisplayUnit(UnitFamilyEnum.PressureDeltaSIPopupFamily, DeltaPressureUnits)
            Else
                JctTypePopUp(Count) = JctTypePopUp(Count) & NoneString
            End If
        End If

        'Next get the CdA min
        If UnitsExist(RestrictedAreaUnits) Then
            Count = Count + 1
            JctTypePopUp(Count) = "CdA= " & ToSTR(RestrictedArea) & " " & GetCustomDisplayUnit(UnitFamilyEnum.AreaSIPopupFamily, RestrictedAreaUnits).Trim
        ElseIf TypeFlag = 2 Then
            Count = Count + 1
            JctTypePopUp(Count) = "CdA= " & NoneString
        End If

        ' When automated sizing is used anywhere, the sizing level and requirement count are
        ' listed, with the single requirement name appended when there is exactly one. Otherwise
        ' only the cost-report status is listed, and only if full cost info is shown.
        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case OptimizeEnumValue.HGLCost, OptimizeEnumValue.CostOnlyWithHGL
                    Count = Count + 1
                    If mvarOptimizeFlag = OptimizeEnumValue.HGLCost Then
                        JctTypePopUp(Count) = "Sizing Level= Cost Used in Sizing"
                    Else
                        JctTypePopUp(Count) = "Sizing Level= Cost Report Only"
                    End If
                Case OptimizeEnumValue.HGLOptimization
                    Count = Count + 1
                    JctTypePopUp(Count) = "Sizing Level= Sized"
                Case Else
                    Count = Count + 1
                    JctTypePopUp(Count) = "Sizing Level= None"
            End Select
            Count = Count + 1
            JctTypePopUp(Count) = "# Design Requirements= " & ToSTR(mvarNumConstraints)
            If (NumConstraints = 1) Then
                JctTypePopUp(Count) = JctTypePopUp(Count) & " (" & mvarConstraintName(1) & ")"
            End If
        Else
            'Optimization information
            If ShowFullCostInfo() Then
                Select Case mvarOptimizeFlag
                    Case OptimizeEnumValue.CostOnlyWithHGL
                        Count = Count + 1
                        JctTypePopUp(Count) = "Cost Report= Included"
                    Case Else
                        Count = Count + 1
                        JctTypePopUp(Count) = "Cost Report= Not Included"
                End Select
            End If
        End If

        ' The line count is kept separately because the returned array always has 28 slots,
        ' whatever number of lines were filled.
        NumJctTypePopUpLines = Count

        Return JctTypePopUp
    End Function

End Class
