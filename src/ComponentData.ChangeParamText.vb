' Turns an object type and a change-parameter ID into the human-readable label for that parameter.
' Nested Select Case blocks do the work: the outer one picks junctions or pipes, and the inner one
' picks the label for the parameter ID. Several prmPipe* IDs are also accepted in the junction
' branch, where they get junction-specific wording, so the label depends on both arguments
' together. The function is a pure lookup except for the optimization-level entry, which asks
' IsAutomatedSizingUsedAny at call time. Option Strict Off allows implicit narrowing conversions
' and late binding in this part of the ComponentData module.
Option Strict Off
Option Explicit On

Partial Friend Module ComponentData

    ''' <summary>
    ''' Both arguments are declared ByRef but are only read here, so the caller's variables are
    ''' never changed. The result is set by assigning to the function name. If neither outer case
    ''' matches, nothing is assigned and the function returns Nothing, the default for String.
    ''' </summary>
    Friend Function GetChangeParamText(ByRef ObjType As objtypesEnum, ByRef ParamID As ChangeParamsEnum) As String
        ' Any runtime error inside the function is swallowed instead of reaching the caller,
        ' including one raised by IsAutomatedSizingUsedAny. Callers should therefore be ready for
        ' an unassigned (Nothing) result rather than an exception.
        On Error Resume Next
        ' Only objtypeJct and objtypePipe are handled. For any other object type, no branch
        ' assigns a value, so the caller gets Nothing and not one of the "Unknown Parameter"
        ' messages used inside each branch.
        Select Case ObjType
            ' The junction branch covers junction-specific IDs and also reuses some prmPipe* IDs
            ' with different meanings. Adding a label for a new junction parameter means adding a
            ' Case here; otherwise the ID falls through to the Case Else message.
            Case objtypesEnum.objtypeJct
                Select Case ParamID
                    ' The same enum value gives different text depending on the object type. For
                    ' example, (objtypeJct, prmPipeDesignFctAddLoss) returns "Elevation", while
                    ' (objtypePipe, prmPipeDesignFctAddLoss) returns "Design Factor for Fittings &
                    ' Losses". Changing this label affects only junctions.
                    Case ChangeParamsEnum.prmPipeDesignFctAddLoss : GetChangeParamText = "Elevation"
                    ' For junctions this reused ID is shown as "Outlet Elevation". The pipe branch
                    ' shows the same ID as "Design Factor for Pipe Heat Transfer".
                    Case ChangeParamsEnum.prmPipeDesignFctHT : GetChangeParamText = "Outlet Elevation"
                    ' For junctions this ID gets the plain "Design Factor" label. The pipe branch
                    ' gives the same ID the more specific "Design Factor for Pipe Friction".
                    Case ChangeParamsEnum.prmPipeDesignFct : GetChangeParamText = "Design Factor"
                    Case ChangeParamsEnum.prmPipeSpecialCond : GetChangeParamText = "Special Conditions"
                    ' This is the only label that is not fixed. It is decided on each call from
                    ' the current Boolean result of IsAutomatedSizingUsedAny, so identical
                    ' arguments can return "Sizing Setting" on one call and "Cost Setting" on a
                    ' later one. Callers should not cache this text across changes to that
                    ' setting.
                    Case ChangeParamsEnum.prmPipeOptLevel
                        If IsAutomatedSizingUsedAny() Then
                            GetChangeParamText = "Sizing Setting"
                        Else
                            GetChangeParamText = "Cost Setting"
                        End If
                    ' The shared name ID is labeled per object type: here "Junction Name", and
                    ' "Pipe Name" in the pipe branch.
                    Case ChangeParamsEnum.prmPipeName : GetChangeParamText = "Junction Name"
                    ' In the junction context the pipe flow-guess ID is labeled as a pressure
                    ' initial guess. The pipe branch labels the same ID "Initial Flow Guess".
                    Case ChangeParamsEnum.prmPipeInitialGuessFlowrate : GetChangeParamText = "Pressure Initial Guess"
                    Case ChangeParamsEnum.prmJctCommInitialGuessTemperature : GetChangeParamText = "Temperature Initial Guess"
                    ' The air valve labels that follow cover valve type, three orifice CdA values
                    ' (inflow, outflow, intermediate), gas conditions, cracking pressure and the
                    ' trigger for the intermediate orifice.
                    Case ChangeParamsEnum.prmJctAirValveType : GetChangeParamText = "Valve Type"
                    Case ChangeParamsEnum.prmJctAirValveOrificeCdAInflow : GetChangeParamText = "Full Open Orifice CdA Inflow"
                    Case ChangeParamsEnum.prmJctAirValveOrificeCdAOutflow : GetChangeParamText = "Full Open Orifice CdA Outlow"
                    Case ChangeParamsEnum.prmJctAirValveOrificeCdAIntermediate : GetChangeParamText = "Full Open Orifice CdA Intermediate"
                    Case ChangeParamsEnum.prmJctAirValveGasPressure : GetChangeParamText = "Gas External Pressure"
                    Case ChangeParamsEnum.prmJctAirValveGasTemperature : GetChangeParamText = "Gas Temperature"
                    Case ChangeParamsEnum.prmJctAirValveInitialGasMass : GetChangeParamText = "Initial Gas Mass"
                    Case ChangeParamsEnum.prmJctAirValveCrackPressure : GetChangeParamText = "Inlet Cracking Pressure"
                    Case ChangeParamsEnum.prmJctAirValveTrigger : GetChangeParamText = "Intermediate Orifice Activation Value"
                    ' Many component kinds map their CdA ID to the identical text "CdA (for sonic
                    ' choking)", and several loss IDs share "User Specified K", "K Factor" or
                    ' "Loss Value". Because labels are not unique, the returned text cannot be
                    ' mapped back to a single parameter ID.
                    Case ChangeParamsEnum.prmJctAChangeLossValue : GetChangeParamText = "User Specified K"
                    Case ChangeParamsEnum.prmJctAChangeCdA : GetChangeParamText = "CdA (for sonic choking)"
                    Case ChangeParamsEnum.prmJctBranchImposedFlow : GetChangeParamText = "Source/Sink Flow Rate"
                    Case ChangeParamsEnum.prmJctBranchImposedTemp : GetChangeParamText = "Source/Sink Temperature/Enthalpy"
                    ' The check valve entries that follow label loss, geometry, spring, weight and
                    ' opening/closing criteria. Swing-disk and translating-plug quantities get
                    ' separate labels ("Distance to CG", "Disk Inertia" versus "Plug Max Travel
                    ' Length").
                    Case ChangeParamsEnum.prmJctCheckVlvLossValue : GetChangeParamText = "Full Open Loss Value"
                    Case ChangeParamsEnum.prmJctCheckVlvFBArea : GetChangeParamText = "Disk/Plug Area"
                    Case ChangeParamsEnum.prmJctCheckVlvEstVelDecelerationInterval : GetChangeParamText = "Deceleration Calculation Interval"
                    Case ChangeParamsEnum.prmJctCheckVlvFBSwingDistanceToCG : GetChangeParamText = "Distance to CG"
                    Case ChangeParamsEnum.prmJctCheckVlvCustomVelForwardCloseVelocity : GetChangeParamText = "Forward Velocity to Close Valve"
                    Case ChangeParamsEnum.prmJctCheckVlvFBSwingInertia : GetChangeParamText = "Disk Inertia"
                    Case ChangeParamsEnum.prmJctCheckVlvFBTransMaxLength : GetChangeParamText = "Plug Max Travel Length"
                    Case ChangeParamsEnum.prmJctCheckVlvEstVelMinVelocityToOpen : GetChangeParamText = "Min. Velocity Required to Fully Open Valve (Vo)"
                    Case ChangeParamsEnum.prmJctCheckVlvCustomVelPressureToOpen : GetChangeParamText = "Delta Pressure/Head to Reopen"
                    Case ChangeParamsEnum.prmJctCheckVlvFBSpringConst : GetChangeParamText = "Spring Constant"
                    Case ChangeParamsEnum.prmJctCheckVlvFBTransSpringForce : GetChangeParamText = "Spring Force with Valve Closed"
                    Case ChangeParamsEnum.prmJctCheckVlvFBSwingSpringTorque : GetChangeParamText = "Spring Torque with Valve Closed"
                    Case ChangeParamsEnum.prmJctCheckVlvFBWeight : GetChangeParamText = "Disk/Plug Submerged Weight"
                    Case ChangeParamsEnum.prmJctCheckVlvXt : GetChangeParamText = "Xt Value"
                    Case ChangeParamsEnum.prmJctCheckVlvCdA : GetChangeParamText = "CdA (for sonic choking)"
                    ' The control valve labels cover its setpoint and the loss and Xt values that
                    ' apply when it is fully open.
                    Case ChangeParamsEnum.prmJctCtrlValveSetting : GetChangeParamText = "Setpoint"
                    Case ChangeParamsEnum.prmJctCtrlValveFullOpenLoss : GetChangeParamText = "Loss When Fully Open"
                    Case ChangeParamsEnum.prmJctCtrlValveXt : GetChangeParamText = "Xt When Full Open"
                    Case ChangeParamsEnum.prmJctElbowLossValue : GetChangeParamText = "User Specified K"
                    Case ChangeParamsEnum.prmJctElbowCdA : GetChangeParamText = "CdA (for sonic choking)"
                    Case ChangeParamsEnum.prmJctFlowKnownFlowSet : GetChangeParamText = "Flow Rate"
                    Case ChangeParamsEnum.prmJctFlowKnownFlowTemp : GetChangeParamText = "Static Temperature"
                    ' The gas accumulator labels cover initial gas volume, the polytropic
                    ' constant, tank geometry (volume, height, length, diameter), gas volume
                    ' limits and the three precharge conditions.
                    Case ChangeParamsEnum.prmJctGasAccInitialGas : GetChangeParamText = "Initial Gas Volume"
                    Case ChangeParamsEnum.prmJctGasAccPolyConst : GetChangeParamText = "Polytropic Constant in Transient"
                    Case ChangeParamsEnum.prmJctGasAccTankVolume : GetChangeParamText = "Tank Volume"
                    Case ChangeParamsEnum.prmJctGasAccTankHeight : GetChangeParamText = "Tank Height"
                    Case ChangeParamsEnum.prmJctGasAccTankLength : GetChangeParamText = "Tank Length"
                    Case ChangeParamsEnum.prmJctGasAccTankDiameter : GetChangeParamText = "Tank Diameter"
                    Case ChangeParamsEnum.prmJctGasAccTankMaxGasVolume : GetChangeParamText = "Maximum Gas Volume"
                    Case ChangeParamsEnum.prmJctGasAccTankMinGasVolume : GetChangeParamText = "Minimum Gas Volume"
                    Case ChangeParamsEnum.prmJctGasAccTankPrechargePress : GetChangeParamText = "Precharge Gas Pressure"
                    Case ChangeParamsEnum.prmJctGasAccTankPrechargeVol : GetChangeParamText = "Precharge Gas Volume"
                    Case ChangeParamsEnum.prmJctGasAccTankPrechargeTemp : GetChangeParamText = "Precharge Gas Temperature"
                    Case ChangeParamsEnum.prmJctGenCompLossValue : GetChangeParamText = "K Factor"
                    Case ChangeParamsEnum.prmJctGenCompCdA : GetChangeParamText = "CdA (for sonic choking)"
                    ' "K Factor" is the heat exchanger loss label here. The generic component and
                    ' the screen use the same text, so the label alone does not identify the
                    ' component kind.
                    Case ChangeParamsEnum.prmJctHEXLossValue : GetChangeParamText = "K Factor"
                    ' The heat exchanger labels that follow cover heat rate, controlled outlet
                    ' temperature, secondary fluid properties, area and coefficients, and the
                    ' reference values used by the overall U calculation mode.
                    Case ChangeParamsEnum.prmJctHEXHeatRate : GetChangeParamText = "Heat Rate Into System"
                    Case ChangeParamsEnum.prmJctHEXControlTemp : GetChangeParamText = "Controlled Outlet Temperature"
                    Case ChangeParamsEnum.prmJctHEXSecFlow : GetChangeParamText = "Secondary Fluid Flow Rate"
                    Case ChangeParamsEnum.prmJctHEXSecTemp : GetChangeParamText = "Secondary Fluid Inlet Temperature"
                    Case ChangeParamsEnum.prmJctHEXSecSpecHeat : GetChangeParamText = "Secondary Fluid Specific Heat"
                    Case ChangeParamsEnum.prmJctHEXOverallHTCoef : GetChangeParamText = "Overall Heat Transfer Coefficient"
                    Case ChangeParamsEnum.prmJctHEXHTArea : GetChangeParamText = "Heat Transfer Area"
                    Case ChangeParamsEnum.prmJctHEXDesignFctHT : GetChangeParamText = "Design Factor - Heat Transfer"
                    Case ChangeParamsEnum.prmJctHEXThermalModel : GetChangeParamText = "Thermal Model"
                    Case ChangeParamsEnum.prmJctHEXSecConvectCoef : GetChangeParamText = "Secondary Convection Coefficient"
                    Case ChangeParamsEnum.prmJctHEXOverallUCalculationMode : GetChangeParamText = "Overall U Calculation Mode"
                    Case ChangeParamsEnum.prmJctHEXReferenceConvectionCoef : GetChangeParamText = "Reference Convection Coefficient"
                    Case ChangeParamsEnum.prmJctHEXReferenceMassFlow : GetChangeParamText = "Reference Mass Flow"
                    Case ChangeParamsEnum.prmJctHEXReferenceDynamicViscosity : GetChangeParamText = "Reference Dynamic Viscosity"
                    Case ChangeParamsEnum.prmJctHEXReynoldsRatioExponent : GetChangeParamText = "Reynolds Number Ratio Exponent"
                    Case ChangeParamsEnum.prmJctHEXConductionCoefficient : GetChangeParamText = "Conduction Coefficient"
                    Case ChangeParamsEnum.prmJctHEXEffectiveConductiveLength : GetChangeParamText = "Effective Conductive Length"
                    ' The liquid accumulator has two labeled parameters: initial volume and
                    ' elasticity.
                    Case ChangeParamsEnum.prmJctLiquidAccInitialVolume : GetChangeParamText = "Initial Volume"
                    Case ChangeParamsEnum.prmJctLiquidAccElasticity : GetChangeParamText = "Elasticity"
                    Case ChangeParamsEnum.prmJctOrificeLossValue : GetChangeParamText = "Loss Value"
                    Case ChangeParamsEnum.prmJctOrificeBackPres : GetChangeParamText = "Exit Pressure"
                    Case ChangeParamsEnum.prmJctOrificeBackTemp : GetChangeParamText = "Exit Temperature"
                    Case ChangeParamsEnum.prmJctOrificeAreaOrDiameter : GetChangeParamText = "Area/Diameter"
                    Case ChangeParamsEnum.prmJctOrificeCdA : GetChangeParamText = "CdA (for sonic choking)"
                    ' For the known-pressure junction, the CdA label is plain "CdA", without the
                    ' sonic-choking suffix the other components use.
                    Case ChangeParamsEnum.prmJctPresKnownPressureSet : GetChangeParamText = "Pressure Setting"
                    Case ChangeParamsEnum.prmJctPresKnownTemp : GetChangeParamText = "Temperature"
                    Case ChangeParamsEnum.prmJctPresKnownCdA : GetChangeParamText = "CdA"
                    ' Only the pump speed labels carry a unit hint in the text itself ("(%)" for
                    ' fixed speed and "(rpm)" for rated speed). Other pump labels leave units to
                    ' the caller.
                    Case ChangeParamsEnum.prmJctPumpSpeed : GetChangeParamText = "Fixed Speed (%)"
                    Case ChangeParamsEnum.prmJctPumpFlow : GetChangeParamText = "Fixed Flow Rate"
                    Case ChangeParamsEnum.prmJctPumpControlPoint : GetChangeParamText = "Control Setpoint"
                    Case ChangeParamsEnum.prmJctPumpSpeedRPM : GetChangeParamText = "Rated Pump Speed (rpm)"
                    ' The combined check valve settings are labeled under the pump because they
                    ' belong to the pump junction's own parameters.
                    Case ChangeParamsEnum.prmJctPumpChkVlvVelToClose : GetChangeParamText = "Forward Velocity to Close Combined Check Valve"
                    Case ChangeParamsEnum.prmJctPumpChkVlvDeltaHeadReopen : GetChangeParamText = "Delta Pressure to Re-Open Combined Check Valve"
                    Case ChangeParamsEnum.prmJctPumpSubmergedSuctionPress : GetChangeParamText = "Submerged Suction Pressure"
                    Case ChangeParamsEnum.prmJctPumpImpellerRatioPct : GetChangeParamText = "Trimmed Impeller Ratio as Percent"
                    Case ChangeParamsEnum.prmJctPumpPDNumHeads : GetChangeParamText = "Number of Heads"
                    Case ChangeParamsEnum.prmJctPumpPDOperatingSpeed : GetChangeParamText = "Operating Speed"
                    Case ChangeParamsEnum.prmJctPumpNominalEff : GetChangeParamText = "Nominal Efficiency"
                    Case ChangeParamsEnum.prmJctPumpSurfacePressureHGL : GetChangeParamText = "Liquid Surface Pressure/HGL"
                    Case ChangeParamsEnum.prmJctPumpLiquidDepth : GetChangeParamText = "Liquid Depth"
                    Case ChangeParamsEnum.prmJctPumpSuctionTeperature : GetChangeParamText = "Submerged Suction Temperature"
                    Case ChangeParamsEnum.prmJctPumpPolyConst : GetChangeParamText = "Polytropic Constant"
                    ' The relief valve labels cover loss, set, exit, blowdown, overpressure and
                    ' the two remote pressures, plus exit temperature, Xt and CdA.
                    Case ChangeParamsEnum.prmJctReliefVlvLossValue : GetChangeParamText = "Loss Value"
                    Case ChangeParamsEnum.prmJctReliefVlvSetPres : GetChangeParamText = "Set Pressure"
                    Case ChangeParamsEnum.prmJctReliefVlvBackPres : GetChangeParamText = "Exit Pressure"
                    Case ChangeParamsEnum.prmJctReliefVlvExitTemp : GetChangeParamText = "Exit Temperature"
                    Case ChangeParamsEnum.prmJctReliefVlvXt : GetChangeParamText = "Xt Value"
                    Case ChangeParamsEnum.prmJctReliefVlvCdA : GetChangeParamText = "CdA (for sonic choking)"
                    Case ChangeParamsEnum.prmJctReliefVlvBlowdownPres : GetChangeParamText = "Blowdown Pressure"
                    Case ChangeParamsEnum.prmJctReliefVlvOverPres : GetChangeParamText = "Overpressure"
                    Case ChangeParamsEnum.prmJctReliefVlvRemoteHighPres : GetChangeParamText = "Remote Pressure"
                    Case ChangeParamsEnum.prmJctReliefVlvRemoteLowPres : GetChangeParamText = "Remote Low Pressure"
                    Case ChangeParamsEnum.prmJctScreenLossValue : GetChangeParamText = "K Factor"
                    Case ChangeParamsEnum.prmJctScreenCdA : GetChangeParamText = "CdA (for sonic choking)"
                    ' The spray loss-value ID is shown as a discharge coefficient "Cd", not as a K
                    ' or loss value. Spray-related text should be edited here rather than in a
                    ' shared loss label.
                    Case ChangeParamsEnum.prmJctSprayLossValue : GetChangeParamText = "Cd (Discharge Coefficient)"
                    Case ChangeParamsEnum.prmJctSprayFlowArea : GetChangeParamText = "Discharge Flow Area"
                    Case ChangeParamsEnum.prmJctSprayNumHoles : GetChangeParamText = "Number of Holes"
                    Case ChangeParamsEnum.prmJctSprayExitPres : GetChangeParamText = "Exit Pressure"
                    Case ChangeParamsEnum.prmJctSprayExitTemp : GetChangeParamText = "Exit Temperature"
                    Case ChangeParamsEnum.prmJctSprayCdA : GetChangeParamText = "CdA (for sonic choking)"
                    ' For the surge tank, surface pressure and cross-sectional area share their
                    ' wording with the tank and weir entries below.
                    Case ChangeParamsEnum.prmJctSurgeTankSurfacePres : GetChangeParamText = "Surface Pressure"
                    Case ChangeParamsEnum.prmJctSurgeTankContArea : GetChangeParamText = "Cross-Sectional Area"
                    ' The tank's liquid surface elevation is labeled "Elevation", the same text
                    ' returned for (objtypeJct, prmPipeDesignFctAddLoss). The two parameters
                    ' cannot be told apart from the text alone.
                    Case ChangeParamsEnum.prmJctTankSurfPres : GetChangeParamText = "Pressure"
                    Case ChangeParamsEnum.prmJctTankTemp : GetChangeParamText = "Temperature"
                    Case ChangeParamsEnum.prmJctTankLiqSurfElev : GetChangeParamText = "Elevation"
                    Case ChangeParamsEnum.prmJctTankLiqSurfType : GetChangeParamText = "Elevation Type"
                    Case ChangeParamsEnum.prmJctTankBottomElev : GetChangeParamText = "Tank Bottom Elevation"
                    Case ChangeParamsEnum.prmJctTankArea : GetChangeParamText = "Cross-Sectional Area"
                    ' The three-way valve label says "Actual Open Percentage", which keeps it
                    ' distinct from the ordinary valve's "Open Percentage".
                    Case ChangeParamsEnum.prmJctThreeWayValveOpenPercentage : GetChangeParamText = "Actual Open Percentage"
                    ' The ordinary valve labels its restriction-area ID as "CdA" and its separate
                    ' CdA ID as "CdA (for sonic choking)". Both are kept so the two entries stay
                    ' distinguishable.
                    Case ChangeParamsEnum.prmJctVlvLossValue : GetChangeParamText = "Loss Value"
                    Case ChangeParamsEnum.prmJctVlvRestrictArea : GetChangeParamText = "CdA"
                    Case ChangeParamsEnum.prmJctVlvOpenPercentage : GetChangeParamText = "Open Percentage"
                    Case ChangeParamsEnum.prmJctVlvBackPres : GetChangeParamText = "Back Pressure"
                    Case ChangeParamsEnum.prmJctVlvBackTemp : GetChangeParamText = "Back Temperature"
                    Case ChangeParamsEnum.prmJctVlvXt : GetChangeParamText = "Xt Value"
                    Case ChangeParamsEnum.prmJctVlvCdA : GetChangeParamText = "CdA (for sonic choking)"
                    ' The venturi labels cover loss value, CdA and flow area.
                    Case ChangeParamsEnum.prmJctVenturiLossValue : GetChangeParamText = "Loss Value"
                    Case ChangeParamsEnum.prmJctVenturiCdA : GetChangeParamText = "CdA (for sonic choking)"
                    Case ChangeParamsEnum.prmJctVenturiFlowArea : GetChangeParamText = "Flow Area"
                    ' The weir labels cover type, surface pressure, notch and channel widths, and
                    ' bottom elevation, weir height and constant area on both the upstream and
                    ' downstream sides.
                    Case ChangeParamsEnum.prmJctWeirType : GetChangeParamText = "Weir Type"
                    Case ChangeParamsEnum.prmJctWeirSurfacePres : GetChangeParamText = "Surface Pressure"
                    Case ChangeParamsEnum.prmJctWeirNotchWidth : GetChangeParamText = "Notch Width/Angle"
                    Case ChangeParamsEnum.prmJctWeirChannelWidth : GetChangeParamText = "Channel Width"
                    Case ChangeParamsEnum.prmJctWeirUpstreamBottomElev : GetChangeParamText = "Upstream Area Bottom Elevation"
                    Case ChangeParamsEnum.prmJctWeirUpstreamWeirHeight : GetChangeParamText = "Weir Height"
                    Case ChangeParamsEnum.prmJctWeirUpstreamArea : GetChangeParamText = "Constant Upstream Cross-Sectional Area"
                    Case ChangeParamsEnum.prmJctWeirDownstreamBottomElev : GetChangeParamText = "Downstream Area Bottom Elevation"
                    Case ChangeParamsEnum.prmJctWeirDownstreamWeirHeight : GetChangeParamText = "Downstream Weir Height"
                    Case ChangeParamsEnum.prmJctWeirDownstreamArea : GetChangeParamText = "Constant Downstream Cross-Sectional Area"
                    ' Any junction ID without a Case, including pipe-only IDs such as
                    ' prmPipeLength, returns this readable message instead of raising an error.
                    ' The caller always gets text back for junctions.
                    Case Else : GetChangeParamText = "Unknown Parameter - May be incompatible with Junction Object Type"
                End Select

            ' The pipe branch accepts only prmPipe* IDs. Any prmJct* ID passed with objtypePipe
            ' falls through to the pipe Case Else message.
            Case objtypesEnum.objtypePipe
                Select Case ParamID
                    ' The three design-factor IDs have fully spelled-out pipe labels for fittings,
                    ' heat transfer and friction, unlike their shorter or repurposed junction
                    ' labels.
                    Case ChangeParamsEnum.prmPipeDesignFctAddLoss : GetChangeParamText = "Design Factor for Fittings & Losses"
                    Case ChangeParamsEnum.prmPipeDesignFctHT : GetChangeParamText = "Design Factor for Pipe Heat Transfer"
                    Case ChangeParamsEnum.prmPipeDesignFct : GetChangeParamText = "Design Factor for Pipe Friction"
                    Case ChangeParamsEnum.prmPipeMaterial : GetChangeParamText = "Pipe Material"
                    Case ChangeParamsEnum.prmPipeSpecialCond : GetChangeParamText = "Special Conditions"
                    ' This entry works exactly like the junction optimization-level entry: the
                    ' label comes from a fresh call to IsAutomatedSizingUsedAny each time.
                    Case ChangeParamsEnum.prmPipeOptLevel
                        If IsAutomatedSizingUsedAny() Then
                            GetChangeParamText = "Sizing Setting"
                        Else
                            GetChangeParamText = "Cost Setting"
                        End If

                    ' The scale-factor ID is presented to the user as an inner-diameter reduction.
                    Case ChangeParamsEnum.prmPipeScaleFactor : GetChangeParamText = "ID Reduction (Scaling)"
                    Case ChangeParamsEnum.prmPipeName : GetChangeParamText = "Pipe Name"
                    Case ChangeParamsEnum.prmPipeInitialGuessFlowrate : GetChangeParamText = "Initial Flow Guess"
                    Case ChangeParamsEnum.prmPipeLength : GetChangeParamText = "Length"
                    ' Both the set and increment nominal-size IDs return "Nominal Size". A caller
                    ' that needs to tell them apart must use the ID, not the text.
                    Case ChangeParamsEnum.prmPipeNominalSizeSet, ChangeParamsEnum.prmPipeNominalSizeInc : GetChangeParamText = "Nominal Size"
                    Case ChangeParamsEnum.prmPipeNominalTypeSet : GetChangeParamText = "Nominal Material Type"
                    Case ChangeParamsEnum.prmPipeID : GetChangeParamText = "Pipe ID"
                    Case ChangeParamsEnum.prmPipeDuctHeight : GetChangeParamText = "Rectangular Duct Height"
                    Case ChangeParamsEnum.prmPipeDuctWidth : GetChangeParamText = "Rectangular Duct Width"
                    ' The flow area and wetted perimeter labels apply to noncylindrical pipes.
                    ' Cylindrical pipes use the Pipe ID entry, and rectangular ducts use the
                    ' height and width entries.
                    Case ChangeParamsEnum.prmPipeFlowArea : GetChangeParamText = "Noncylindrical Pipe Flow Area"
                    Case ChangeParamsEnum.prmPipeWetPerim : GetChangeParamText = "Noncylindrical Pipe Wetted Perimiter"
                    Case ChangeParamsEnum.prmPipeSpecifiedLoss : GetChangeParamText = "Additional K Factor"
                    Case ChangeParamsEnum.prmPipeRoughnessValue : GetChangeParamText = "Roughness value"
                    ' The thermal labels that follow cover external heat flux or rate, ambient
                    ' temperature and velocity, and buried-pipe soil temperature and depth.
                    Case ChangeParamsEnum.prmPipeHeatFlux : GetChangeParamText = "External Heat Flux/Tracing Flux"
                    Case ChangeParamsEnum.prmPipeHeatRate : GetChangeParamText = "External Heat Rate"
                    Case ChangeParamsEnum.prmPipeAmbTemp : GetChangeParamText = "Ambient Temperature"
                    Case ChangeParamsEnum.prmPipeAmbVelocity : GetChangeParamText = "Ambient Fluid Velocity"
                    Case ChangeParamsEnum.prmPipeSoilTemp : GetChangeParamText = "Soil Surface Temperature"
                    Case ChangeParamsEnum.prmPipeBuriedDepth : GetChangeParamText = "Buried Pipe Depth"
                    ' Wall thickness, modulus of elasticity, Poisson ratio and user wavespeed are
                    ' grouped as the pipe's structural and wavespeed inputs.
                    Case ChangeParamsEnum.prmPipeWallThickness : GetChangeParamText = "Wall Thickness"
                    Case ChangeParamsEnum.prmPipeModElasticity : GetChangeParamText = "Modulus of Elasticity"
                    Case ChangeParamsEnum.prmPipePoissonRatio : GetChangeParamText = "Poisson Ratio"
                    Case ChangeParamsEnum.prmPipeUserWavespeed : GetChangeParamText = "User Specified Wavespeed"
                    Case ChangeParamsEnum.prmPipeUserExtConvectionCoeff : GetChangeParamText = "Convection Coefficient External"
                    Case ChangeParamsEnum.prmPipeUserIntConvectionCoeff : GetChangeParamText = "Convection Coefficient Internal"
                    ' For the annular geometry, the outer pipe is described by its ID and the
                    ' inner pipe by its OD.
                    Case ChangeParamsEnum.prmPipeAnnularID : GetChangeParamText = "Cylindrical Annulus Outer Pipe ID"
                    Case ChangeParamsEnum.prmPipeAnnularOD : GetChangeParamText = "Cylindrical Annulus Inner Pipe OD"
                    ' This is the fallback for unmapped pipe IDs. Like the junction fallback, it
                    ' returns descriptive text, so for pipes the caller receives either a label or
                    ' this message and never Nothing.
                    Case Else : GetChangeParamText = "Unknown Parameter - May be incompatible with Pipe Object Type"
                End Select
        End Select

    End Function

End Module
