' Resolves a text label for one junction parameter into the ChangeParamsEnum member for that
' parameter. It picks an inner label table by junction type, then matches the label within that
' table. Many entries take two or three alternate spellings, and the same label can resolve to
' different members under different junction types. Option Compare Text makes every label
' comparison below case-insensitive, so spellings that differ only in capitalization act as one. A
' recognized label leaves ErrorFlag as the caller set it; an unrecognized label sets it to
' chngerrInvalidParamID and returns zero.
Option Compare Text
Option Strict Off
Option Explicit On


Partial Module ComponentData

    ''' <summary>
    ''' Called with a junction's type and a label, it returns the enum member that names that
    ''' parameter. JctType is passed ByRef but is only read. ErrorFlag is written only on failure,
    ''' so a caller must set it to its no-error value before the call and test it afterwards. It
    ''' should not test the returned value, because the failure path also returns a value.
    ''' Successful paths assign to the function name and fall out through both End Select lines to
    ''' End Function. Failures use Return and leave at once. Being Private in a module, it can be
    ''' called only from code inside ComponentData.
    ''' </summary>
    Private Function GetExcelParamForJctType(ByRef JctType As JunctionTypeEnum, _
                                            ByVal LocalString As String, _
                                            ByRef ErrorFlag As ChangeObjErrorEnum _
                                            ) As ChangeParamsEnum

        ' The junction type selects exactly one inner label table. This level has no Case Else, so
        ' a JctType value not listed below matches no table. In that case ErrorFlag stays
        ' unchanged and the function ends with its return variable still at the enum's default of
        ' zero.
        Select Case JctType

            ' Air valve table. It has no Design Factor, Initial Guess Temperature, Inlet Elevation
            ' or Outlet Elevation entries, so those labels fail here even though most other types
            ' accept them. Each air-valve-specific entry pairs a short spelling with a longer one
            ' that points to the same member.
            Case JunctionTypeEnum.AIR_VALVE

                ' Case lines are tried from top to bottom and the first one whose string equals
                ' LocalString wins. Under Option Compare Text, "cracking pressure" equals
                ' "Cracking Pressure". Commas separate alternative labels on one Case line, while
                ' slashes inside a label are literal characters that the input must also contain.
                Select Case LocalString

                    ' Within this table "Cracking Pressure" means the air valve crack pressure.
                    ' Under RELIEF_VALVE the same label resolves to prmJctReliefVlvSetPres, so a
                    ' label can be interpreted only together with JctType.
                    Case "Cracking Pressure", "Inlet Cracking Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveCrackPressure
                    Case "Gas Pressure", "Gas External Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveGasPressure
                    Case "Initial Gas Mass", "Initial Gas Mass In System"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveInitialGasMass
                    Case "Intermediate Orifice Activation", "Intermediate Orifice Activation Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveTrigger
                    ' The plain "Elevation" label resolves to prmPipeDesignFctAddLoss in every
                    ' table that lists it, as does "Inlet Elevation". The result is a member from
                    ' the pipe-named group, not a junction-specific one.
                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss
                    ' "Initial Guess Pressure" resolves to prmPipeInitialGuessFlowrate in every
                    ' table that lists it. TANK is the one junction type whose table omits it.
                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate
                    ' "Junction Name" and "Sizing/Cost Setting" are the only two labels that every
                    ' junction table here accepts. Both map to the same members, prmPipeName and
                    ' prmPipeOptLevel, whatever the junction type.
                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName
                    ' Example: JctType = AIR_VALVE and LocalString = "full open orifice cda
                    ' inflow" matches the second label here without regard to case. The result is
                    ' prmJctAirValveOrificeCdAInflow, and ErrorFlag is left alone.
                    Case "Orifice CdA Inflow", "Full Open Orifice CdA Inflow"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveOrificeCdAInflow
                    Case "Orifice CdA Outflow", "Full Open Orifice CdA Outflow"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveOrificeCdAOutflow
                    Case "Orifice CdA Intermediate", "Full Open Orifice CdA Intermediate"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAirValveOrificeCdAIntermediate
                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel
                    ' "Special Condition" maps to prmPipeSpecialCond wherever it appears. DEAD_END
                    ' and TEE_AND_WYE are the tables that do not list it.
                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond
                    ' Any label missing from this table arrives here. ErrorFlag becomes
                    ' chngerrInvalidParamID and zero is returned immediately, so the outer Select
                    ' is never finished. Every inner table below ends with the same two-step
                    ' failure.
                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Area change accepts the full common set: Design Factor, Elevation, Inlet and Outlet
            ' Elevation, both initial guesses, name, sizing and special condition. It adds its own
            ' CdA and loss entries.
            Case JunctionTypeEnum.AREA_CHANGE

                Select Case LocalString

                    ' This table and CHECK_VALVE spell the CdA label with "for" in lower case,
                    ' while the other tables use "For". Under Option Compare Text both spellings
                    ' accept the same inputs, e.g. "CDA (FOR SONIC CHOKING)".
                    Case "CdA (for sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAChangeCdA

                    ' "Design Factor" maps to prmPipeDesignFct in every table that lists it.
                    ' HEAT_EXCH also routes "Design Factor - Friction Loss" to the same member.
                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    ' "Inlet Elevation" gives the same member as "Elevation" above. A caller
                    ' therefore cannot tell from the result which of the two labels was supplied.
                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    ' "Loss Value" always resolves to a member specific to the junction type, here
                    ' prmJctAChangeLossValue. The alias varies by type: "User Specified K" here
                    ' and in ELBOW, "K Factor" in GENCOMP, HEAT_EXCH and SCREEN_LOSS, "Full Open
                    ' Loss Value" in CHECK_VALVE, and "Cd (Discharge Coefficient)" in SPRAY.
                    Case "Loss Value", "User Specified K"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctAChangeLossValue

                    ' "Outlet Elevation" is the one elevation label with its own member,
                    ' prmPipeDesignFctHT. It maps there in every table that lists it.
                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Branch accepts the full common set plus two imposed-flow entries. Each of those
            ' entries takes several spellings.
            Case JunctionTypeEnum.BRANCH

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    ' "Imposed Flow" and "Source/Sink Flow Rate" both give
                    ' prmJctBranchImposedFlow. The slash belongs to the label itself, so "Source
                    ' Sink Flow Rate" without it would fall to Case Else.
                    Case "Imposed Flow", "Source/Sink Flow Rate"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctBranchImposedFlow

                    ' Three spellings reach prmJctBranchImposedTemp. Matching compares whole
                    ' strings, so "Source/Sink Temperature" and "Source/Sink Temperature/Enthalpy"
                    ' are separate alternatives, and neither one matches as a prefix of the other.
                    Case "Imposed Flow Temperature", "Source/Sink Temperature", "Source/Sink Temperature/Enthalpy"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctBranchImposedTemp

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Check valve has the largest label table. Beyond the common set, its entries fall
            ' into force-balance, estimated-fluid-velocity and user-specified-velocity groups, and
            ' most of them accept a long and a short spelling.
            Case JunctionTypeEnum.CHECK_VALVE

                Select Case LocalString

                    Case "CdA (for sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvCdA

                    ' Both spellings map to prmJctCheckVlvFBArea. The slash in "Disk/Plug" is
                    ' literal.
                    Case "Area (Force Balance)", "Disk/Plug Area (force balance)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBArea

                    ' These two spellings differ only in capitalization, so under Option Compare
                    ' Text either one alone accepts every capitalization of the label. Under
                    ' Option Compare Binary the pair would accept exactly these two forms and no
                    ' others.
                    Case "Deceleration Calculation Interval (Estimated Fluid Velocity)", "Deceleration Calculation Interval (estimated fluid velocity)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvEstVelDecelerationInterval

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    ' Swing-type force-balance entries (this one, the inertia on the next line and
                    ' the spring torque further down) map to members whose names contain FBSwing.
                    Case "Distance To Center Of Gravity (Force Balance, Swing)", "Disk Distance To CG (force balance)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBSwingDistanceToCG

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Forward Velocity To Close (User Specified Fluid Velocity)", "Forward Velocity To Close"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvCustomVelForwardCloseVelocity

                    ' Example: JctType = CHECK_VALVE and LocalString = "disk inertia (FORCE
                    ' BALANCE)" equal "Disk Inertia (force balance)" under text comparison. The
                    ' result is prmJctCheckVlvFBSwingInertia.
                    Case "Inertia (Force Balance, Swing)", "Disk Inertia (force balance)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBSwingInertia

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value", "Full Open Loss Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvLossValue

                    ' Translating-type force-balance entries (this one and the spring force below)
                    ' map to members whose names contain FBTrans.
                    Case "Max. Travel Length (Force Balance, Translating)", "Plug Max Travel Length (force balance)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBTransMaxLength

                    ' Both long labels map to prmJctCheckVlvEstVelMinVelocityToOpen. The
                    ' parentheses and "(Vo)" are part of the string and must appear in the input.
                    Case "Min. Velocity To Fully Open (Estimated Fluid Velocity, Non-Dimensional)", "Min. Velocity Required To Fully Open (Vo) (estimated fluid velocity)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvEstVelMinVelocityToOpen

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    ' The Case spans two source lines through the line continuation, and all three
                    ' spellings reach prmJctCheckVlvCustomVelPressureToOpen.
                    Case "Pressure/Head To Reopen (User Specified Fluid Velocity)", "Pressure/Head To Reopen", _
                        "Delta Pressure/Head To Reopen (user specified)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvCustomVelPressureToOpen

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    ' The two spellings here, and on the next two force-balance Case lines, differ
                    ' only in capitalization. Text comparison treats each pair as one label.
                    Case "Spring Constant (Force Balance)", "Spring Constant (force balance)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBSpringConst

                    Case "Spring Force With Valve Closed (Force Balance, Translating)", "Spring Force With Valve Closed (force balance, translating)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBTransSpringForce

                    Case "Spring Torque With Valve Closed (Force Balance, Swing)", "Spring Torque With Valve Closed (force balance, swing)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBSwingSpringTorque

                    Case "Weight (Force Balance)", "Disk/Plug Submerged Weight (force balance)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvFBWeight

                    ' The check valve accepts "Xt When Full Open" as an alias, whereas
                    ' CONTROL_VALVE, RELIEF_VALVE and VALVE accept only "Xt Value". Each type maps
                    ' the label to its own Xt member.
                    Case "Xt Value", "Xt When Full Open"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCheckVlvXt

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Control valve accepts the full common set plus setting, full-open loss and Xt
            ' entries.
            Case JunctionTypeEnum.CONTROL_VALVE

                Select Case LocalString

                    ' "Control Setting" and "Setpoint" both give prmJctCtrlValveSetting. PUMP uses
                    ' the different label "Control Setpoint" for its own control point.
                    Case "Control Setting", "Setpoint"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCtrlValveSetting

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    ' The control valve's loss label is "Full Open Loss" or "Loss When Fully
                    ' Open". Plain "Loss Value" is not listed here, so it fails for this type.
                    Case "Full Open Loss", "Loss When Fully Open"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCtrlValveFullOpenLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Xt Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCtrlValveXt

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The dead end table is the shortest one with an Initial Guess Temperature entry: it
            ' has six labels and no Design Factor, Outlet Elevation or Special Condition. For
            ' example, "Design Factor" with DEAD_END reaches Case Else and sets
            ' chngerrInvalidParamID.
            Case JunctionTypeEnum.DEAD_END

                Select Case LocalString

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Elbow has the same shape as AREA_CHANGE, with CdA and loss entries pointing to Elbow
            ' members.
            Case JunctionTypeEnum.ELBOW

                Select Case LocalString

                    ' The capitalized "For" spelling of the CdA label starts here and is used by
                    ' the remaining tables except PRESSURE_KNOWN. Under text comparison it matches
                    ' the same inputs as the lower-case form.
                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctElbowCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value", "User Specified K"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctElbowLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The known-flow table adds flow setting and flow temperature to the full common set.
            Case JunctionTypeEnum.FLOW_KNOWN

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Flow Setting", "Flow Rate"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctFlowKnownFlowSet

                    ' Plain "Temperature" resolves per type. Here it gives
                    ' prmJctFlowKnownFlowTemp, while PRESSURE_KNOWN maps it to prmJctPresKnownTemp
                    ' and TANK maps it to prmJctTankTemp.
                    Case "Flow Temperature", "Temperature", "Temperature (Static)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctFlowKnownFlowTemp

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Gas accumulator covers tank geometry, gas volume limits and precharge state. It has
            ' no Initial Guess Temperature, Inlet Elevation or Outlet Elevation entries.
            Case JunctionTypeEnum.GAS_ACCUMULATOR

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    ' This is the only table that accepts "Junction Elevation". Like "Elevation",
                    ' it resolves to prmPipeDesignFctAddLoss.
                    Case "Elevation", "Junction Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Gas Volume"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccInitialGas

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    ' The label must include "In Transient" exactly. PUMP's plain "Polytropic
                    ' Constant" is a different string and maps to a pump member.
                    Case "Polytropic Constant In Transient"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccPolyConst

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Tank Volume"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankVolume

                    Case "Tank Height"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankHeight

                    Case "Tank Length"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankLength

                    Case "Tank Diameter"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankDiameter

                    Case "Maximum Gas Volume"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankMaxGasVolume

                    Case "Minimum Gas Volume"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankMinGasVolume

                    ' The three precharge labels each map to their own member. Whole-string
                    ' matching keeps "Precharge Gas Pressure" from being confused with "Precharge
                    ' Gas Volume" or "Precharge Gas Temperature".
                    Case "Precharge Gas Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankPrechargePress

                    Case "Precharge Gas Volume"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankPrechargeVol

                    Case "Precharge Gas Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGasAccTankPrechargeTemp

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The generic component table uses the same layout as ELBOW, with "K Factor" as the
            ' loss alias in place of "User Specified K".
            Case JunctionTypeEnum.GENCOMP

                Select Case LocalString

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGenCompCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value", "K Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctGenCompLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The heat exchanger table has the most distinct members. It covers heat rate,
            ' controlled temperature, secondary-side flow and fluid properties, thermal model
            ' selection, and the reference and conduction coefficient entries.
            Case JunctionTypeEnum.HEAT_EXCH

                Select Case LocalString

                    Case "Controlled Temperature", "Controlled Outlet Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXControlTemp

                    ' Plain "Design Factor" and "Design Factor - Friction Loss" both go to the
                    ' common prmPipeDesignFct. The hyphenated label must carry the spaces around
                    ' the dash.
                    Case "Design Factor", "Design Factor - Friction Loss"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Heat Rate", "Heat Flow Into System"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXHeatRate

                    ' Its counterpart, "Design Factor - Heat Transfer", goes to a heat-exchanger
                    ' member, prmJctHEXDesignFctHT, rather than the common design factor. Swapping
                    ' the two would exchange which factor a label changes.
                    Case "Heat Transfer Design Factor", "Design Factor - Heat Transfer"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXDesignFctHT

                    Case "Overall U Calculation Mode"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXOverallUCalculationMode

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value", "K Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    ' "Secondary Area" and "Heat Transfer Area" both resolve to prmJctHEXHTArea.
                    Case "Secondary Area", "Heat Transfer Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXHTArea

                    Case "Overall Heat Transfer Coefficient"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXOverallHTCoef

                    ' Each secondary-side entry, here and on the next two Case lines, pairs a
                    ' short "Secondary ..." label with a longer "Secondary Fluid ..." label for
                    ' the same member.
                    Case "Secondary Flow", "Secondary Fluid Flow Rate"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXSecFlow

                    Case "Secondary Specific Heat", "Secondary Fluid Specific Heat"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXSecSpecHeat

                    Case "Secondary Temperature", "Secondary Fluid Inlet Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXSecTemp

                    Case "Thermal Model"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXThermalModel

                    ' The entries from here through "Effective Conductive Length" have one
                    ' spelling each, so only that text, in any capitalization, reaches their
                    ' members.
                    Case "Secondary Convection Coefficient"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXSecConvectCoef

                    Case "Reference Convection Coefficient"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXReferenceConvectionCoef

                    Case "Reference Mass Flow"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXReferenceMassFlow

                    Case "Reference Dynamic Viscosity"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXReferenceDynamicViscosity

                    Case "Reynolds Number Ratio Exponent"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXReynoldsRatioExponent

                    Case "Conduction Coefficient"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXConductionCoefficient

                    Case "Effective Conductive Length"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctHEXEffectiveConductiveLength

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Jet pump lists only the nine common labels and nothing specific to jet pumps.
            ' SEPARATOR_JCT and VOLUME_BALANCE have the same nine entries mapped to the same
            ' members.
            Case JunctionTypeEnum.JET_PUMP

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Liquid accumulator adds elasticity and initial volume to a reduced common set. It
            ' has no Design Factor, Initial Guess Temperature, Inlet Elevation or Outlet
            ' Elevation.
            Case JunctionTypeEnum.LIQUID_ACCUMULATOR

                Select Case LocalString

                    Case "Elasticity"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctLiquidAccElasticity

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Volume"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctLiquidAccInitialVolume

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Orifice adds area or diameter, CdA, exit conditions and loss value to the full
            ' common set.
            Case JunctionTypeEnum.ORIFICE

                Select Case LocalString

                    ' "Area/Diameter" is one label containing a slash, and it maps to the single
                    ' member prmJctOrificeAreaOrDiameter.
                    Case "Area/Diameter"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctOrificeAreaOrDiameter

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctOrificeCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    ' "Exit Pressure" resolves per type. Here it gives prmJctOrificeBackPres;
                    ' VALVE maps it to prmJctVlvBackPres, SPRAY to prmJctSprayExitPres and
                    ' RELIEF_VALVE to prmJctReliefVlvBackPres.
                    Case "Exit Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctOrificeBackPres

                    Case "Exit Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctOrificeBackTemp

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctOrificeLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Known pressure adds CdA, pressure setting and temperature to the full common set.
            Case JunctionTypeEnum.PRESSURE_KNOWN

                Select Case LocalString

                    ' Here the CdA label is the bare "CdA". The longer "CdA (For sonic choking)"
                    ' accepted elsewhere falls to Case Else for this type.
                    Case "CdA"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPresKnownCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    ' Plain "Pressure" is also accepted by TANK, where it resolves to
                    ' prmJctTankSurfPres instead.
                    Case "Pressure Setting", "Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPresKnownPressureSet

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPresKnownTemp

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The pump table covers flow, control point, the integral check valve, impeller trim,
            ' positive displacement settings, speed, efficiency and the submerged-suction group.
            Case JunctionTypeEnum.PUMP

                Select Case LocalString

                    ' Three spellings lead to prmJctPumpFlow, one of them with "(positive
                    ' displacement)" inside the string.
                    Case "Assigned Flow", "Steady/Average Flow Rate (positive displacement)", "Fixed Flow Rate"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpFlow

                    Case "Control Point", "Control Setpoint"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpControlPoint

                    ' The integral check valve entries (this one and the forward close velocity
                    ' below) map to pump members whose names contain ChkVlv, not to CHECK_VALVE
                    ' members.
                    Case "Delta Head To Re-Open (Integral Check Valve)", "Delta Pressure To Re-Open Combined Check Valve"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpChkVlvDeltaHeadReopen

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Forward Close Velocity (Integral Check Valve)", "Forward Velocity To Close Combined Check Valve"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpChkVlvVelToClose

                    Case "Impeller Ratio Percentage (Trimmed Impeller)", "Trimmed Impeller Ratio As Percent"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpImpellerRatioPct

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    ' The two spellings differ in wording, not just case: one says "Positive
                    ' Displacement, Periodic" and the other only "positive displacement". Both are
                    ' kept as alternatives, and the operating-speed entry below follows the same
                    ' pattern.
                    Case "Number Of Heads (Positive Displacement, Periodic)", "Number Of Heads (positive displacement)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpPDNumHeads

                    Case "Nominal Efficiency"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpNominalEff

                    Case "Operating Speed (Positive Displacement, Periodic)", "Operating Speed (positive displacement)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpPDOperatingSpeed

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    ' "Pump Speed (%)", "Fixed Speed (%)" and, two Case lines below, "Speed (%)"
                    ' all resolve to prmJctPumpSpeed. "Rated Speed (rpm)" goes to the separate
                    ' member prmJctPumpSpeedRPM.
                    Case "Pump Speed (%)", "Fixed Speed (%)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpSpeed

                    Case "Rated Speed (rpm)", "Rated Pump Speed (rpm)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpSpeedRPM

                    Case "Speed (%)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpSpeed

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    ' The submerged-suction group runs from here through "Polytropic Constant".
                    ' Each of these entries has its own member, and only the suction pressure
                    ' accepts two spellings.
                    Case "Suction Pressure (Submerged)", "Submerged Suction Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpSubmergedSuctionPress

                    Case "Liquid Surface Pressure/HGL"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpSurfacePressureHGL

                    Case "Liquid Depth"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpLiquidDepth

                    Case "Submerged Suction Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpSuctionTeperature

                    Case "Polytropic Constant"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctPumpPolyConst

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Relief valve adds back pressure, blowdown, set pressure, overpressure, remote
            ' pressures, exit temperature, loss value and Xt to the full common set.
            Case JunctionTypeEnum.RELIEF_VALVE

                Select Case LocalString

                    ' Three labels reach prmJctReliefVlvBackPres, including "Exit Head/Pressure"
                    ' with its literal slash.
                    Case "Back Pressure", "Exit Pressure", "Exit Head/Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvBackPres

                    Case "Blowdown Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvBlowdownPres

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvCdA

                    ' "Cracking Pressure" and "Set Pressure" both map to prmJctReliefVlvSetPres.
                    ' Compare AIR_VALVE, where "Cracking Pressure" maps to the air valve member.
                    Case "Cracking Pressure", "Set Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvSetPres

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Exit Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvExitTemp

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Overpressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvOverPres

                    ' "Remote Pressure" without High or Low is treated as the high remote
                    ' pressure. "Remote Low Pressure" has no shorter alias.
                    Case "Remote High Pressure", "Remote Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvRemoteHighPres

                    Case "Remote Low Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvRemoteLowPres

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Xt Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctReliefVlvXt

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The screen loss table follows the ELBOW layout, using "K Factor" as its loss alias.
            Case JunctionTypeEnum.SCREEN_LOSS

                Select Case LocalString

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctScreenCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value", "K Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctScreenLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The separator table holds the same nine common labels as JET_PUMP and maps them to
            ' the same members.
            Case JunctionTypeEnum.SEPARATOR_JCT

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Spray adds CdA, exit conditions, flow area, loss value and number of holes to the
            ' full common set.
            Case JunctionTypeEnum.SPRAY

                Select Case LocalString

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSprayCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Exit Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSprayExitPres

                    Case "Exit Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSprayExitTemp

                    ' "Discharge Flow Area" is accepted only here. VENTURI accepts just "Flow
                    ' Area" for its own area member.
                    Case "Flow Area", "Discharge Flow Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSprayFlowArea

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    ' For this type "Cd (Discharge Coefficient)" is an alias of "Loss Value", and
                    ' both resolve to prmJctSprayLossValue.
                    Case "Loss Value", "Cd (Discharge Coefficient)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSprayLossValue

                    Case "Number Of Holes"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSprayNumHoles

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The surge tank table has no Design Factor, Initial Guess Temperature or elevation
            ' labels of any kind. "Elevation" for a surge tank therefore reaches Case Else.
            Case JunctionTypeEnum.SURGE_TANK

                Select Case LocalString

                    ' "Cross-Sectional Area" is also a TANK label, where it resolves to
                    ' prmJctTankArea instead of the surge tank member.
                    Case "Cross-Section Area (constant)", "Cross-Sectional Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSurgeTankContArea

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Surface Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctSurgeTankSurfacePres

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The tank table covers bottom elevation, liquid surface elevation and its type,
            ' surface pressure, area and temperature. It has no initial guesses and no Outlet
            ' Elevation, so "Initial Guess Pressure" with TANK sets chngerrInvalidParamID.
            Case JunctionTypeEnum.TANK

                Select Case LocalString

                    Case "Bottom Elevation", "Tank Bottom Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctTankBottomElev

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    ' "Surface Elevation" and "Surface Elevation Type" on the next Case are
                    ' different strings. Because the whole label is compared, neither one matches
                    ' the other.
                    Case "Surface Elevation", "Liquid Surface Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctTankLiqSurfElev

                    Case "Surface Elevation Type"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctTankLiqSurfType

                    ' Example: JctType = TANK and LocalString = "liquid surface pressure" equal
                    ' the third label under text comparison, so the result is prmJctTankSurfPres.
                    Case "Surface Pressure", "Pressure", "Liquid Surface Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctTankSurfPres

                    Case "Tank Area", "Cross-Sectional Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctTankArea

                    Case "Temperature", "Liquid Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctTankTemp

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The tee table has eight common labels. Special Condition is not among them, so that
            ' label fails for this type.
            Case JunctionTypeEnum.TEE_AND_WYE

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The three-way valve table lists Elevation after the initial guesses, which has no
            ' effect because no two labels in a table are equal. It has no Inlet Elevation entry.
            Case JunctionTypeEnum.THREE_WAY_VALVE

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    ' "Open Percentage" resolves per type. Here it gives
                    ' prmJctThreeWayValveOpenPercentage, while VALVE maps the same label to
                    ' prmJctVlvOpenPercentage.
                    Case "Open Percentage", "Actual Percent Open"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctThreeWayValveOpenPercentage

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The turbine table accepts Inlet and Outlet Elevation but not plain "Elevation", and
            ' it has no Initial Guess Temperature. It has no turbine-specific entries.
            Case JunctionTypeEnum.TURBINE

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Valve adds CdA, exit conditions, loss value, open percentage, restricted area and Xt
            ' to the full common set.
            Case JunctionTypeEnum.VALVE

                Select Case LocalString

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Exit Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvBackPres

                    Case "Exit Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvBackTemp

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvLossValue

                    Case "Open Percentage"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvOpenPercentage

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    ' "Restricted Area" and "Restricted Flow Area" both resolve to
                    ' prmJctVlvRestrictArea.
                    Case "Restricted Area", "Restricted Flow Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvRestrictArea

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Xt Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVlvXt

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' Venturi adds CdA, flow area and loss value to the full common set, with no alias for
            ' any of them.
            Case JunctionTypeEnum.VENTURI

                Select Case LocalString

                    Case "CdA (For sonic choking)"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVenturiCdA

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Flow Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVenturiFlowArea

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Loss Value"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctVenturiLossValue

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The volume balance table holds the same nine common labels as JET_PUMP and
            ' SEPARATOR_JCT.
            Case JunctionTypeEnum.VOLUME_BALANCE

                Select Case LocalString

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

            ' The weir table describes both sides of the weir with paired upstream and downstream
            ' entries, plus channel width, notch width, surface pressure and weir type. It has no
            ' plain "Elevation" label.
            Case JunctionTypeEnum.WEIR

                Select Case LocalString

                    Case "Channel Width"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirChannelWidth

                    Case "Design Factor"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFct

                    Case "Downstream Bottom Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirDownstreamBottomElev

                    Case "Downstream Cross-Sectional Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirDownstreamArea

                    Case "Downstream Weir Height"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirDownstreamWeirHeight

                    Case "Initial Guess Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeInitialGuessFlowrate

                    Case "Initial Guess Temperature"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctCommInitialGuessTemperature

                    Case "Inlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctAddLoss

                    Case "Junction Name"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeName

                    ' "Notch Width/Angle" is one label with a literal slash. Either it or "Notch
                    ' Width" gives prmJctWeirNotchWidth.
                    Case "Notch Width", "Notch Width/Angle"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirNotchWidth

                    Case "Outlet Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeDesignFctHT

                    Case "Sizing/Cost Setting"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeOptLevel

                    Case "Special Condition"
                        GetExcelParamForJctType = ChangeParamsEnum.prmPipeSpecialCond

                    Case "Surface Pressure"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirSurfacePres

                    Case "Upstream Bottom Elevation"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirUpstreamBottomElev

                    Case "Upstream Cross-Sectional Area"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirUpstreamArea

                    ' The unprefixed "Weir Height" is routed to the upstream member. "Downstream
                    ' Weir Height" must be spelled out to reach prmJctWeirDownstreamWeirHeight.
                    Case "Upstream Weir Height", "Weir Height"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirUpstreamWeirHeight

                    Case "Weir Type"
                        GetExcelParamForJctType = ChangeParamsEnum.prmJctWeirType

                    ' This is the last failure path. For a WEIR label that matches nothing,
                    ' ErrorFlag becomes chngerrInvalidParamID and zero is returned before the
                    ' outer End Select.
                    Case Else
                        ErrorFlag = ChangeObjErrorEnum.chngerrInvalidParamID
                        Return CType(0, ChangeParamsEnum)

                End Select

        End Select

    End Function

End Module
