' The Pump partial class edits pump-specific parameters one at a time and works out the pump's
' power and efficiency outputs. ChangeJctSpecificParams dispatches on a parameter ID. For each ID
' it checks that the pump's configuration uses that parameter and picks or validates units. It
' then applies the change to a local copy through ChangeSingleValue or ChangeIntegerValue, and
' writes the copy back only if it passes the range check; the optional SetInfo collects the
' previous value and any messages. GetPowerEffValueAt walks one chain from ideal power through
' pump, motor and VFD stages and stops at the requested output. AddMotorEff, AddVFDEff and
' ClearAllMotorAndVFDEffData share the mvarMotorEfficiency and mvarVFDEfficiency objects.
Option Strict Off
Option Explicit On

Partial Friend Class Pump

    ''' <summary>
    ''' Returns 0 on success, 1 when the value is out of range or the pump setup does not use it in
    ''' the way asked, 2 when the setup conflicts with the parameter, and chngerrInvalidParamID for
    ''' an ID not handled here. Every argument is ByRef, so any rescaling done to NewSingleParam
    ''' inside a branch is also visible to the caller. Each branch writes its field only after the
    ''' computed value has passed its check, so a rejected change leaves the pump untouched.
    ''' </summary>
    Public Function ChangeJctSpecificParams(ByRef PrameterID As ChangeParamsEnum, ByRef ChangeCode As ChangeCodeEnum, ByRef NewSingleParam As Single, ByRef NewIntParam As Integer, ByRef NewStringParam As String, Optional ByVal SetInfo As FileIO_Mod.APISetInfo = Nothing, Optional NewUnitsParam As String = Nothing) As ChangeObjErrorEnum
        ' In EXE_Mode a failing statement is skipped and execution continues with the next one.
        ' ERR_NUM then keeps whatever value it held, so a failure inside a helper can still end in
        ' a success code. Outside EXE_Mode, errors propagate to the caller.
        If EXE_Mode Then On Error Resume Next

        Dim SglVal As Single
        Dim IntVal As Integer
        Dim ERR_NUM As ChangeObjErrorEnum

        ' Starts at zero; ChangeIntegerValue and ChangeSingleValue receive it ByRef and may set
        ' it, and the branches below overwrite it with 1 or 2 on rejection.
        ERR_NUM = 0

        Select Case PrameterID

            ' Only checks the range: 0, 1 and 2 give chngerrNone, while 3 or -1 give
            ' chngerrParamValueInvalid.
            Case ChangeParamsEnum.prmPipeSpecialCond
                IntVal = NewIntParam
                Select Case IntVal
                    Case 0, 1, 2
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrNone
                    Case Else
                        ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrParamValueInvalid
                End Select

            Case ChangeParamsEnum.prmPipeOptLevel
                ' An OptimizeFlag of -1 blocks any change here and returns 1.
                If OptimizeFlag <> -1 Then
                    IntVal = OptimizeFlag
                    ChangeIntegerValue(ChangeCode, NewIntParam, IntVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        ' The changed value must be 0, 2 or 3. A result of 1 or 4 is rejected and
                        ' OptimizeFlag keeps its old value.
                        Select Case IntVal
                            Case 0, 2, 3
                                OptimizeFlag = IntVal
                            Case Else
                                ERR_NUM = 1
                        End Select
                    End If

                Else
                    ERR_NUM = 1
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpSpeed
                ' Speed can be edited only when PumpType is 0 and ControlType is 0. Any control
                ' type of 1 or more goes through prmJctPumpControlPoint instead.
                If PumpType = 0 And ControlType = 0 Then

                    If Not IsNothing(SetInfo) Then
                        ' The previous value is recorded before the change, so the caller gets it
                        ' even when the change is later rejected.
                        SetInfo.ParamPreviousValue = Speed
                    End If
                    SglVal = Speed
                    ' For set and add, the incoming number is taken as a percent and scaled to a
                    ' fraction: 80 becomes 0.8, and adding 5 to a speed of 0.8 gives 0.85. Other
                    ' change codes use the number unscaled.
                    If ChangeCode = ChangeCodeEnum.chngSetEqualTo Or ChangeCode = ChangeCodeEnum.chngAddValue Then NewSingleParam = NewSingleParam / 100
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        ' A zero or negative result is rejected with 1 and Speed is kept.
                        If SglVal > 0 Then
                            Speed = SglVal
                            If Not IsNothing(SetInfo) Then
                                ' Only this branch writes the accepted value back into
                                ' SetInfo.ParamInfo.Value.
                                SetInfo.ParamInfo.Value = Speed
                            End If
                        Else
                            ERR_NUM = 1
                        End If
                    End If

                Else
                    ERR_NUM = 1
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpFlow
                ' A design flow or head applies only to PumpType 1 (units family 4) or PumpType 2
                ' (units family 5). Any other type is refused with 1.
                If PumpType = 1 Or PumpType = 2 Then
                    ' With no units, or "None", the current units are kept. They are filled from
                    ' the solver's default for the matching family only when none exist yet.
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(DesignFlowHeadUnits) Then
                            If PumpType = 1 Then
                                DesignFlowHeadUnits = SolverUnits(4)
                            Else
                                DesignFlowHeadUnits = SolverUnits(5)
                            End If
                        End If
                    Else
                        If PumpType = 1 Then
                            ' Incompatible units only leave a message. The numeric change below
                            ' still goes ahead and is interpreted in the pump's existing units.
                            If IsUnitsInFamily(4, NewUnitsParam) = False Then
                                If Not IsNothing(SetInfo) Then SetInfo.ParamInfo.ParamError = "The given units are incompatible with the target parameter. The value will be set but the units will remain set to the given object's current units."
                            Else
                                DesignFlowHeadUnits = NewUnitsParam
                            End If
                        Else
                            If IsUnitsInFamily(5, NewUnitsParam) = False Then
                                If Not IsNothing(SetInfo) Then SetInfo.ParamInfo.ParamError = "The given units are incompatible with the target parameter. The value will be set but the units will remain set to the given object's current units."
                            Else
                                DesignFlowHeadUnits = NewUnitsParam
                            End If
                        End If
                    End If
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = DesignFlowHead
                    End If
                    SglVal = DesignFlowHead
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        ' Zero or negative flow or head is rejected and DesignFlowHead keeps its
                        ' old value.
                        If SglVal > 0 Then
                            DesignFlowHead = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    End If
                Else
                    If Not IsNothing(SetInfo) Then
                        ' The message names the junction by its number, looked up through
                        ' ParentJctIndex in JctObj.
                        SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. The pump is not configured to operate at a single flow rate."
                    End If
                    ERR_NUM = 1 'Pump is not configured for a single flow
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpControlPoint
                ' This requires PumpType 0 and ControlType 1 or higher, which is the complement of
                ' the speed branch above, which needs ControlType 0.
                If PumpType = 0 And ControlType >= 1 Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = ControlValue
                    End If
                    SglVal = ControlValue
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            ControlValue = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    End If
                Else
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. The pump is not configured to require a control point."
                    End If
                    ERR_NUM = 1 'Pump control does not require a control point
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpChkVlvDeltaHeadReopen
                ' This applies only with an integral check valve. Otherwise it returns 2 for a
                ' conflict, not the 1 used by the flow and control-point branches.
                If IntegralCheckValve = True Then
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(DeltaPressureUnits) Then
                            ' DeltaPressureType 1 selects units family 11; any other type selects
                            ' family 0. The same split is used for both the default units and the
                            ' compatibility check.
                            If DeltaPressureType = 1 Then
                                DeltaPressureUnits = SolverUnits(11)
                            Else
                                DeltaPressureUnits = SolverUnits(0)
                            End If
                        End If
                    Else
                        If DeltaPressureType = 1 Then
                            If IsUnitsInFamily(11, NewUnitsParam) = False Then
                                If Not IsNothing(SetInfo) Then SetInfo.ParamInfo.ParamError = "The given units are incompatible with the target parameter. The value will be set but the units will remain set to the given object's current units."
                            Else
                                DeltaPressureUnits = NewUnitsParam
                            End If
                        Else
                            If IsUnitsInFamily(0, NewUnitsParam) = False Then
                                If Not IsNothing(SetInfo) Then SetInfo.ParamInfo.ParamError = "The given units are incompatible with the target parameter. The value will be set but the units will remain set to the given object's current units."
                            Else
                                DeltaPressureUnits = NewUnitsParam
                            End If
                        End If
                    End If
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = DeltaPressure
                    End If
                    SglVal = DeltaPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        ' No sign check here: zero or negative reopening values are stored as
                        ' given.
                        DeltaPressure = SglVal
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. The pump is not configured with a Check Valve at Discharge."
                    End If
                    ERR_NUM = 2 'Param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpChkVlvVelToClose
                If IntegralCheckValve = True Then
                    ' Units given by the caller are stored without a family check. This differs
                    ' from the flow and delta-head branches.
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(CloseVelocityUnits) Then
                            CloseVelocityUnits = SolverUnits(3)
                        End If
                    Else
                        CloseVelocityUnits = NewUnitsParam
                    End If
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = CloseVelocity
                    End If
                    SglVal = CloseVelocity
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        CloseVelocity = SglVal
                        ' ReverseFlowAllowed is refreshed only after CloseVelocity has been
                        ' stored, and only on success, so the flag is set to 1 or 0 from
                        ' ConfigurationAllowsBackflow after the new velocity is in place.
                        ReverseFlowAllowed = If(ConfigurationAllowsBackflow(), 1, 0)
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. The pump is not configured with a Check Valve at Discharge."
                    End If
                    ERR_NUM = 2 'Param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpImpellerRatioPct
                ' ImpellerData holds a fraction but is edited as a percent. For example, 0.95 is
                ' shown as 95, setting 90 stores 0.9, and a result of 0 or less is rejected.
                If ImpellerVariationType = 1 Then 'Impeller ratio
                    If Not IsNothing(SetInfo) Then
                        ' The recorded previous value is the stored fraction (for example 0.95),
                        ' not the percent the caller works in.
                        SetInfo.ParamPreviousValue = ImpellerData
                    End If
                    SglVal = ImpellerData * 100
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            ImpellerData = SglVal / 100
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        ERR_NUM = 1
                    End If

                Else
                    ERR_NUM = 2 'param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpPDNumHeads
                ' The head count applies only to PumpCategory 1 with PD_FlowrateType 1 or 2. Other
                ' setups return 2 with a message saying which condition failed.
                If PumpCategory = 1 Then
                    If PD_FlowrateType = 1 Or PD_FlowrateType = 2 Then
                        If Not IsNothing(SetInfo) Then
                            SetInfo.ParamPreviousValue = PD_NumHeads
                        End If
                        IntVal = PD_NumHeads
                        ChangeIntegerValue(ChangeCode, NewIntParam, IntVal, ERR_NUM)
                        If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                            ' The accepted range is 1 to 10 inclusive, so 0 or 11 return 1 and
                            ' PD_NumHeads is unchanged.
                            If IntVal > 10 Or IntVal < 1 Then
                                ERR_NUM = 1 'Value of 0 is invalid
                            Else
                                PD_NumHeads = IntVal
                            End If
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        If Not IsNothing(SetInfo) Then
                            SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. The pump's PD model does not use this parameter."
                        End If
                        ERR_NUM = 2 'param conflict
                    End If
                Else
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ObjectInfo.ObjError = "J" & JctObj(ParentJctIndex).Number & " cannot accept the given input. The pump must be a Positive Displacement Pump."
                    End If
                    ERR_NUM = 2 'param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpPDOperatingSpeed
                If PumpCategory = 1 Then
                    ' The speed can be edited for PD_FlowrateType 1, or for PumpType 6 regardless
                    ' of flow rate type. OrElse skips the PumpType test once the first condition
                    ' holds.
                    If PD_FlowrateType = 1 OrElse PumpType = 6 Then
                        If Not IsNothing(SetInfo) Then
                            SetInfo.ParamPreviousValue = PD_SpeedRPM
                        End If
                        SglVal = PD_SpeedRPM
                        ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                        If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                            If SglVal > 0 Then
                                PD_SpeedRPM = SglVal

                                ' After a successful change, the pulsation analysis settings copy
                                ' the new RPM into both the pump speed and the cutoff frequency.
                                ' This happens only when PFA access is in use, the mode is
                                ' steady-state pulsation, the pulse source is a PD pump, and the
                                ' compressor tag equals this junction's number.
                                With FORMMDI
                                    If .pfaAccess = pfaAccessEnum.pfaAccessUse Then
                                        If PFAParameters.PulsationFrequencyAnalysisMode = pulsationFreqAnalysisModeEnum.SteadyStatePulsation Then
                                            If PFAParameters.PFAPulseSource = PFAPulseSourceEnum.PFAPulseSourcePDPump Then
                                                If PFAParameters.ReciprocatingCompressorTag = JctObj(ParentJctIndex).Number Then
                                                    PFAParameters.PFAPumpSpeed = PD_SpeedRPM
                                                    PFAParameters.PFAPumpSpeed_CutoffFreq = PD_SpeedRPM
                                                End If
                                            End If
                                        End If
                                    End If

                                End With
                            Else
                                ERR_NUM = 1
                            End If
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        ERR_NUM = 2 'param conflict
                    End If
                Else
                    ERR_NUM = 2 'param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpSpeedRPM
                ' The rated RPM applies only to PumpCategory 0; any other category returns 2.
                If PumpCategory = 0 Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = RatedPumpSpeedRPM
                    End If
                    SglVal = RatedPumpSpeedRPM
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            RatedPumpSpeedRPM = SglVal
                        Else
                            ERR_NUM = 1 'Value can only be larger than 0
                        End If
                    Else
                        ERR_NUM = 1 'Value can only be larger than 0
                    End If
                Else
                    ERR_NUM = 2 'param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpSubmergedSuctionPress
                ' This needs a submerged pump whose surface type is Pressure. The HGL and depth
                ' branches below take the other surface types.
                If SubmergedPump = True And SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Pressure Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = SubmergedPumpPressure
                    End If
                    ' Given units are stored without a family check. With none given, missing
                    ' units default to solver family 6.
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SubmergedPumpPressureUnits) Then
                            SubmergedPumpPressureUnits = SolverUnits(6)
                        End If
                    Else
                        SubmergedPumpPressureUnits = NewUnitsParam
                    End If
                    SglVal = SubmergedPumpPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        ' No sign check: a zero or negative suction pressure is stored as given.
                        SubmergedPumpPressure = SglVal
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    ERR_NUM = 2 'param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpNominalEff
                ' Nominal efficiency applies to PumpType 1 or 2. Other types return 1, not the 2
                ' used for conflicts elsewhere.
                If PumpType = 1 Or PumpType = 2 Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = NominalEfficiency
                    End If
                    SglVal = NominalEfficiency
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            NominalEfficiency = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    End If
                Else
                    ERR_NUM = 1 'Invalid value for Efficiency
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpSurfacePressureHGL
                ' This covers submerged pumps whose surface type is anything but Pressure. It
                ' shares the SubmergedPumpPressure field with the suction-pressure branch, so the
                ' two never both apply.
                If SubmergedPump = True And SubmergedPumpSurfaceType <> SubmergedPumpSurfaceTypeEnum.Pressure Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = SubmergedPumpPressure
                    End If
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SubmergedPumpPressureUnits) Then
                            ' Default units use family 0 for Head and family 6 for every other
                            ' non-Pressure type. The check below uses family 6 for
                            ' SurfaceConditions and family 0 for the rest.
                            If SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.Head Then
                                SubmergedPumpPressureUnits = SolverUnits(0)
                            Else
                                SubmergedPumpPressureUnits = SolverUnits(6)
                            End If
                        End If
                    Else
                        If SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions Then
                            If IsUnitsInFamily(6, NewUnitsParam) = False Then
                                If Not IsNothing(SetInfo) Then SetInfo.ParamInfo.ParamError = "The given units are incompatible with the target parameter. The value will be set but the units will remain set to the given object's current units."
                            Else
                                SubmergedPumpPressureUnits = NewUnitsParam
                            End If
                        Else
                            If IsUnitsInFamily(0, NewUnitsParam) = False Then
                                If Not IsNothing(SetInfo) Then SetInfo.ParamInfo.ParamError = "The given units are incompatible with the target parameter. The value will be set but the units will remain set to the given object's current units."
                            Else
                                SubmergedPumpPressureUnits = NewUnitsParam
                            End If
                        End If
                    End If
                    SglVal = SubmergedPumpPressure
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            SubmergedPumpPressure = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    ERR_NUM = 2 'Parameter conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpLiquidDepth
                ' Liquid depth is used only with SurfaceConditions. Given units are stored
                ' unchecked, and missing units default to solver family 0.
                If SubmergedPump = True And SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = SubmergedPumpDepth
                    End If
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SubmergedPumpDepthUnits) Then
                            SubmergedPumpDepthUnits = SolverUnits(0)
                        End If
                    Else
                        SubmergedPumpDepthUnits = NewUnitsParam
                    End If
                    SglVal = SubmergedPumpDepth
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            SubmergedPumpDepth = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    ERR_NUM = 2 'Param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpSuctionTeperature
                ' Temperature also requires heat transfer to be modeled. Without it the branch
                ' returns 2 even when the pump is submerged with surface conditions.
                If SubmergedPump = True And SubmergedPumpSurfaceType = SubmergedPumpSurfaceTypeEnum.SurfaceConditions And IsHeatTransferModeled() = True Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = SubmergedPumpTemperature
                    End If
                    If IsNothing(NewUnitsParam) Or NewUnitsParam = "None" Then
                        If Not UnitsExist(SubmergedPumpTemperatureUnits) Then
                            SubmergedPumpTemperatureUnits = SolverUnits(7)
                        End If
                    Else
                        SubmergedPumpTemperatureUnits = NewUnitsParam
                    End If
                    SglVal = SubmergedPumpTemperature
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        ' A value of zero or below, in whatever units are current, is rejected and
                        ' the old temperature is kept.
                        If SglVal > 0 Then
                            SubmergedPumpTemperature = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    ERR_NUM = 2 'Param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case ChangeParamsEnum.prmJctPumpPolyConst
                ' The polytropic constant is used only when ThermalEffType is 1. It must come out
                ' above zero.
                If ThermalEffType = 1 Then
                    If Not IsNothing(SetInfo) Then
                        SetInfo.ParamPreviousValue = PolytropicConstant
                    End If
                    SglVal = PolytropicConstant
                    ChangeSingleValue(ChangeCode, NewSingleParam, SglVal, ERR_NUM)
                    If ERR_NUM = ChangeObjErrorEnum.chngerrNone Then
                        If SglVal > 0 Then
                            PolytropicConstant = SglVal
                        Else
                            ERR_NUM = 1
                        End If
                    Else
                        ERR_NUM = 1
                    End If
                Else
                    ERR_NUM = 2 'Param conflict
                End If
                ChangeJctSpecificParams = ERR_NUM

            Case Else
                ' An unhandled ID changes no field and leaves SetInfo untouched.
                ChangeJctSpecificParams = ChangeObjErrorEnum.chngerrInvalidParamID
                Exit Function
        End Select
    End Function

    ''' <summary>
    ''' Returns one output from a single chain: ideal power, pump efficiency, shaft power, motor
    ''' efficiency, motor power, VFD efficiency, VFD (overall) power, then overall efficiency. Each
    ''' stage runs only while blnGotValue is False, so asking for motor power computes every stage
    ''' before it and none after it. A value that cannot be formed is returned as special output
    ''' flag 3.
    ''' </summary>
    Public Function GetPowerEffValueAt(ByRef CalcLocation As pumpsumOutputEnum, ByRef PipeIndex As Integer, ByRef ViscDataExist As Boolean, ByRef RunningSolver As Boolean, Optional ByVal AllowEfficiencyOver100 As Boolean = False, Optional ByVal AllowEfficiencyZeroAndBelow As Boolean = False) As Double
        If EXE_Mode Then On Error Resume Next

        Dim IdealPower As Double
        Dim PumpEff As Double
        Dim ShaftPower As Double
        Dim MotorPower As Double
        Dim MotorEff As Double
        Dim VFDPower As Double
        Dim VFDEff As Double
        Dim OverallEff As Double
        Dim dblReturnVal As Double
        Dim blnGotValue As Boolean
        Dim dblFlowrate As Double
        Dim intPumpIndex As Integer

        blnGotValue = False

        ' The flow of the pipe at PipeIndex is used only in the dissipation-coefficient efficiency
        ' below.
        dblFlowrate = PipeObj(PipeIndex).OutputFlowPipe

        intPumpIndex = ParentJctIndex

        '*** New section added 7/3/13 ***
        IdealPower = CalcCompressorIdealPower(intPumpIndex, True, 0, False)
        If CalcLocation = pumpsumOutputEnum.pumpsumIdealPower Then
            dblReturnVal = IdealPower
            blnGotValue = True
        End If

        If blnGotValue = False Then

            'Get pump efficiency
            If mvarPumpType = 0 Then
                Dim dblPumpSpeed As Single
                dblPumpSpeed = GetPumpSpeed(ParentJctIndex, False)
                ' PumpType 0 takes its efficiency from EfficiencyDecimal; the speed fetched above
                ' does not enter the result.
                PumpEff = EfficiencyDecimal
            Else
                ' Other pump types start from the nominal efficiency. A negative nominal value
                ' with ThermalEffType 1 is replaced by a modelled one when the junction has a
                ' first pipe.
                PumpEff = NominalEfficiencyDecimal
                'Overwrite the above/assumed nominal efficiency value with actual efficiency value?
                If PumpEff < 0 And ThermalEffType = 1 Then
                    'Dissipation coefficient: Model pump efficiency
                    If JctObj(ParentJctIndex).PipeIndex(1) > 0 Then
                        Dim dblDeltaHStag As Single
                        ' The enthalpy-rate rise is the flow times the difference between
                        ' OutputEnthalpyStag(1) of the junction's second pipe and
                        ' OutputEnthalpyStag(2) of the PipeIndex pipe. For example, ideal power 80
                        ' over flow 2 × 50 = 100 gives an efficiency of 0.8. The result is held as
                        ' Single.
                        dblDeltaHStag = dblFlowrate * (PipeObj(JctObj(ParentJctIndex).PipeIndex(2)).OutputEnthalpyStag(1) - PipeObj(PipeIndex).OutputEnthalpyStag(2))
                        PumpEff = IdealPower / dblDeltaHStag
                    End If
                End If
            End If

            If CalcLocation = pumpsumOutputEnum.pumpsumPumpEff Then
                ' When pump efficiency itself is requested, a zero or negative value is returned
                ' as special flag 3, unless the caller allows values at or below zero.
                If PumpEff <= 0 And AllowEfficiencyZeroAndBelow = False Then
                    PumpEff = GetSpecialOutputFlags(3, False)
                End If
                dblReturnVal = PumpEff
                blnGotValue = True
            Else
                ' For the later stages, a non-positive efficiency is treated as 1, so shaft power
                ' equals ideal power. If the caller allows values at or below zero, they stay and
                ' shaft power falls back to flag 3.
                If PumpEff <= 0 And AllowEfficiencyZeroAndBelow = False Then
                    PumpEff = 1
                End If
            End If
        End If


        'Get shaft power
        '*** New section added 1/19/10 ***
        'To prevent infinite efficiency and zero power at zero flow, check value of CalcLocation first
        '*** New section added 7/3/13 ***
        If blnGotValue = False Then
            ' User-specified power (PumpType 0, PowerType 1) replaces the ideal-power/efficiency
            ' ratio, so shaft power is the same at every flow.
            If PumpType = 0 And PowerType = 1 Then
                'Power is user-specified (same power for all flow)
                ShaftPower = PowerBtups
            Else
                If PumpEff > 0 Then
                    ' For example, ideal power 80 with efficiency 0.8 gives shaft power 100.
                    ShaftPower = IdealPower / PumpEff
                Else
                    ShaftPower = GetSpecialOutputFlags(3, False)
                End If
            End If
            If CalcLocation = pumpsumOutputEnum.pumpsumShaftPower Then
                dblReturnVal = ShaftPower
                blnGotValue = True
            End If
        End If

        'Get motor efficiency
        'Get motor efficiency based on Shaft power for User-specified or NEMA efficiency table
        '*** New section added 7/3/13 ***
        If blnGotValue = False Then
            ' Motor efficiency is looked up from the shaft power just found, so it depends on the
            ' user-specified power when that is in use.
            MotorEff = CalcMotorEfficiency(ShaftPower)
            If CalcLocation = pumpsumOutputEnum.pumpsumMotorEff Then
                dblReturnVal = MotorEff
                blnGotValue = True
            Else
                'Calculations based on zero & negative motor efficiency
                If MotorEff <= 0 Then MotorEff = 1
            End If
        End If

        'Get Motor Power
        '*** New section added 7/3/13 ***
        If blnGotValue = False Then
            'Using Shaft power, get Motor Power
            If MotorEff > 0 Then
                ' For example, shaft power 100 at motor efficiency 0.9 gives about 111.1.
                MotorPower = ShaftPower / MotorEff
            Else
                MotorPower = GetSpecialOutputFlags(3, False)
            End If
            If CalcLocation = pumpsumOutputEnum.pumpsumMotorPower Then
                dblReturnVal = MotorPower
                blnGotValue = True
            End If
        End If

        'Get VFD efficiency
        '*** New section added 7/3/13 ***
        If blnGotValue = False Then
            ' VFD efficiency depends on motor power, so it must be computed after the motor stage.
            VFDEff = CalcVFDEfficiency(MotorPower)
            If CalcLocation = pumpsumOutputEnum.pumpsumVFDEff Then
                dblReturnVal = VFDEff
                blnGotValue = True
            Else
                ' A non-positive VFD efficiency becomes 1, making VFD power equal motor power.
                If VFDEff <= 0 Then VFDEff = 1
            End If
        End If

        'Get VFD power
        '*** New section added 7/3/13 ***
        If blnGotValue = False Then
            If VFDEff > 0 Then
                VFDPower = MotorPower / VFDEff
            Else
                VFDPower = GetSpecialOutputFlags(3, False)
            End If
            ' The pumpsumOverallPower request returns the VFD-stage power, the last power in the
            ' chain.
            If CalcLocation = pumpsumOutputEnum.pumpsumOverallPower Then
                dblReturnVal = VFDPower
                blnGotValue = True
            End If
        End If

        'Get overall efficiency
        '*** New section added 7/3/13 ***
        If blnGotValue = False Then
            ' The product uses the substituted 1s from the stages above. For example, 0.8 × 0.9 ×
            ' 0.95 = 0.684, and with an unknown motor efficiency the result is 0.8 × 1 × 0.95 =
            ' 0.76.
            If PumpEff > 0 And MotorEff > 0 And VFDEff > 0 Then
                OverallEff = PumpEff * MotorEff * VFDEff
            Else
                OverallEff = GetSpecialOutputFlags(3, False)
            End If
            If CalcLocation = pumpsumOutputEnum.pumpsumOverallEff Then
                dblReturnVal = OverallEff
                blnGotValue = True
            End If
        End If

        ' A CalcLocation that matches none of the stages ends up here and gets special flag 3.
        If blnGotValue = False Then
            dblReturnVal = GetSpecialOutputFlags(3, False)
        End If

        Return dblReturnVal

    End Function

    ''' <summary>
    ''' Appends one shaft-power/efficiency point to the motor efficiency table. The AddXYData return
    ''' code is stored in RV and never checked.
    ''' </summary>
    Public Sub AddMotorEff(ByRef Power As Single, ByRef Efficiency As Single)
        If EXE_Mode Then On Error Resume Next

        Dim RV As Integer
        RV = mvarMotorEfficiency.AddXYData(Power, Efficiency, 1, -2, False)
    End Sub

    ''' <summary>
    ''' Same as AddMotorEff, but for the VFD efficiency table.
    ''' </summary>
    Public Sub AddVFDEff(ByRef Power As Single, ByRef Efficiency As Single)
        If EXE_Mode Then On Error Resume Next

        Dim RV As Integer
        RV = mvarVFDEfficiency.AddXYData(Power, Efficiency, 1, -2, False)
    End Sub

    ''' <summary>
    ''' With TerminateObject True, both tables are released and nothing is reset. Any later clear or
    ''' add then needs new objects, because the With blocks below would act on Nothing.
    ''' </summary>
    Public Sub ClearAllMotorAndVFDEffData(Optional ByRef TerminateObject As Boolean = False)

        'Clears both motor and VFD efficiency data

        If TerminateObject = True Then
            mvarMotorEfficiency = Nothing
            mvarVFDEfficiency = Nothing

            Exit Sub
        End If

        ' Clearing leaves each table with no points, a single Y group, and both axes set to "None"
        ' units.
        With mvarMotorEfficiency
            'Motor efficiency (Double) vs. Shaft power (Single)
            .ClearAllXYData()
            .ResetNumYGroups(1)
            .XUnits = "None"
            .YUnits(1) = "None"
        End With

        With mvarVFDEfficiency
            .ClearAllXYData()
            .ResetNumYGroups(1)
            .XUnits = "None"
            .YUnits(1) = "None"
        End With

    End Sub


End Class
