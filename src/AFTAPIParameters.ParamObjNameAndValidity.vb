' Gives each APIParamObj value a display label, decides whether that parameter object applies in
' the current application context, reports whether it supports XTS transient output, and gives
' each APIParamPipeOutput value the .NET type of its values. All four functions are Select Case
' lookups over enums, and each ends in a Case Else that throws NotImplementedException, so a new
' enum member must be added to every function or calls for it fail at run time. The label and
' validity answers for some members read global state at call time: GetAppNumber(""),
' FORMMDI.AnalysisType, SSLEnabled and IsHeatTransferModeled. Because of that, the same member can
' get different answers once that state changes. For junction-specific objects, validity is worked
' out through APIParamObjInternalJunctionTypes and IsJctTypeValidForApp.
#Region "Imports"
Imports Arrow

#End Region

Partial Public Module AFTAPIParameters

    ''' <summary>
    ''' Returns the fixed label for a parameter object, for example PipeOutput gives "Pipe Output".
    ''' Only the pump entries vary; every other listed member always maps to the same string.
    ''' </summary>
    Friend Function APIParamObjName(ByVal paramObj As APIParamObj) As String
        Select Case paramObj
            Case APIParamObj.PipeOutput : Return "Pipe Output"
            Case APIParamObj.PipeHeatTransferOutput : Return "Pipe Heat Transfer Output"
            Case APIParamObj.PipeForcesOutput : Return "Pipe Forces Output"
            Case APIParamObj.PipeSlurryOutput : Return "Pipe Slurry Output"
            Case APIParamObj.PipeTransientOutput : Return "Pipe Transient Output"
            Case APIParamObj.JunctionCommonOutput : Return "Junction Common Output"
            ' The label depends on the application number. When GetAppNumber("") returns 6 or 20,
            ' the label says compressor, and any other number gives the pump label. For example,
            ' app number 9 yields "Junction Pump Output" and 20 yields "Junction Compressor
            ' Output". GetAppNumber is called a second time only when the first comparison fails.
            Case APIParamObj.JunctionPumpOutput : Return If(GetAppNumber("") = 6 OrElse GetAppNumber("") = 20, "Junction Compressor Output", "Junction Pump Output")
            Case APIParamObj.JunctionHeatExchangerOutput : Return "Junction Heat Exchanger Output"
            Case APIParamObj.JunctionValveOutput : Return "Junction Valve Output"
            Case APIParamObj.JunctionTankOutput : Return "Junction Tank Output"
            Case APIParamObj.PipeInput : Return "Pipe Input"
            Case APIParamObj.JunctionCommonInput : Return "Junction Common Input"
            ' Junction General Input table.
            Case APIParamObj.JunctionAirValveInput : Return "Junction Air Valve Input"
            Case APIParamObj.JunctionAreaChangeInput : Return "Junction Area Change Input"
            Case APIParamObj.JunctionAssignedFlowInput : Return "Junction Assigned Flow Input"
            Case APIParamObj.JunctionAssignedPressureInput : Return "Junction Assigned Pressure Input"
            Case APIParamObj.JunctionBranchInput : Return "Junction Branch Input"
            Case APIParamObj.JunctionCheckValveInput : Return "Junction Check Valve Input"
            Case APIParamObj.JunctionControlValveInput : Return "Junction Control Valve Input"
            Case APIParamObj.JunctionElbowInput : Return "Junction Elbow Input"
            Case APIParamObj.JunctionGasAccumulatorInput : Return "Junction Gas Accumulator Input"
            Case APIParamObj.JunctionGeneralComponentInput : Return "Junction General Component Input"
            Case APIParamObj.JunctionHeatExchangerInput : Return "Junction Heat Exchanger Input"
            Case APIParamObj.JunctionLiquidAccumulatorInput : Return "Junction Liquid Accumulator Input"
            Case APIParamObj.JunctionOrificeInput : Return "Junction Orifice Input"
            ' Uses the same app-number rule as the pump output label, so the input and output
            ' labels always agree on compressor versus pump.
            Case APIParamObj.JunctionPumpInput : Return If(GetAppNumber("") = 6 OrElse GetAppNumber("") = 20, "Junction Compressor Input", "Junction Pump Input")
            Case APIParamObj.JunctionReliefValveInput : Return "Junction Relief Valve Input"
            Case APIParamObj.JunctionScreenInput : Return "Junction Screen Input"
            Case APIParamObj.JunctionSprayInput : Return "Junction Spray Input"
            Case APIParamObj.JunctionSurgeTankInput : Return "Junction Surge Tank Input"
            Case APIParamObj.JunctionTankInput : Return "Junction Tank Input"
            Case APIParamObj.JunctionThreeWayValveInput : Return "Junction Three Way Valve Input"
            Case APIParamObj.JunctionValveInput : Return "Junction Valve Input"
            Case APIParamObj.JunctionVenturiInput : Return "Junction Venturi Input"
            Case APIParamObj.JunctionWeirInput : Return "Junction Weir Input"
            ' These labels do not follow the enum names. TransientEventDataPoint becomes a data
            ' table label, and the next two get an "Analysis" prefix, so a label cannot be rebuilt
            ' by splitting the identifier.
            Case APIParamObj.TransientEventDataPoint : Return "Transient Event Data Table Input"
            Case APIParamObj.FluidProperties : Return "Analysis Fluid Properties"
            Case APIParamObj.ImpulseSectioning : Return "Analysis Sectioning"
            Case APIParamObj.GlobalResults : Return "Global Results"
            ' An unlisted member throws rather than falling back to a default label.
            Case Else : Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Returns True when the parameter object makes sense for the running application and analysis.
    ''' Some objects are unconditional. The rest depend on the analysis type, heat transfer
    ''' modelling, the app number, the SSLEnabled flag, or the junction types the object covers.
    ''' </summary>
    Friend Function APIParamObjIsValidInAppContext(ByVal paramObj As APIParamObj) As Boolean
        Select Case paramObj
            ' + Almost all have all junctions
            Case APIParamObj.PipeOutput, APIParamObj.JunctionCommonOutput, _
                APIParamObj.PipeInput, APIParamObj.JunctionCommonInput, _
                 APIParamObj.FluidProperties, APIParamObj.GlobalResults
                ' These six objects are valid in every context, and no state is consulted for
                ' them.
                Return True
            Case APIParamObj.PipeTransientOutput, APIParamObj.TransientEventDataPoint
                ' Valid only when FORMMDI.AnalysisType equals analysisTypeTransientWH. Any other
                ' analysis type returns False, so this answer changes when the user switches
                ' analysis type.
                Return FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientWH
            Case APIParamObj.PipeHeatTransferOutput
                ' Relies entirely on IsHeatTransferModeled, evaluated at the time of the call.
                Return IsHeatTransferModeled()
            Case APIParamObj.PipeForcesOutput
                ' Forces output is valid only for app numbers 9 and 20. App 20 is also one of the
                ' numbers that gives pump entries their compressor labels.
                Return GetAppNumber("") = 9 OrElse GetAppNumber("") = 20

            Case APIParamObj.PipeSlurryOutput
                ' Follows the SSLEnabled flag as it stands when called.
                Return SSLEnabled

            ' Junction-specific objects are valid when at least one junction type they cover is
            ' valid for the current app.
            Case APIParamObj.JunctionHeatExchangerOutput, APIParamObj.JunctionPumpOutput, APIParamObj.JunctionValveOutput, APIParamObj.JunctionTankOutput, _
                 APIParamObj.JunctionAirValveInput, APIParamObj.JunctionAreaChangeInput, APIParamObj.JunctionAssignedFlowInput, _
                 APIParamObj.JunctionAssignedPressureInput, APIParamObj.JunctionBranchInput, APIParamObj.JunctionCheckValveInput, _
                 APIParamObj.JunctionControlValveInput, APIParamObj.JunctionElbowInput, APIParamObj.JunctionGasAccumulatorInput, _
                 APIParamObj.JunctionGeneralComponentInput, APIParamObj.JunctionHeatExchangerInput, APIParamObj.JunctionLiquidAccumulatorInput, _
                 APIParamObj.JunctionOrificeInput, APIParamObj.JunctionPumpInput, APIParamObj.JunctionReliefValveInput, _
                 APIParamObj.JunctionScreenInput, APIParamObj.JunctionSprayInput, APIParamObj.JunctionSurgeTankInput, APIParamObj.JunctionTankInput, _
                 APIParamObj.JunctionThreeWayValveInput, APIParamObj.JunctionValveInput, APIParamObj.JunctionVenturiInput, _
                 APIParamObj.JunctionWeirInput
                ' Starts False so that an object mapped to no junction types at all is reported as
                ' invalid.
                Dim supportsJctType As Boolean = False
                ' Checks each junction type in the order APIParamObjInternalJunctionTypes returns
                ' them and stops at the first supported one. For example, if an object maps to two
                ' types and only the second passes IsJctTypeValidForApp, the first check fails,
                ' the second sets the flag, and the loop exits.
                For Each jctTypeEnum In APIParamObjInternalJunctionTypes(paramObj)
                    If IsJctTypeValidForApp(jctTypeEnum) Then
                        supportsJctType = True
                        Exit For
                    End If
                Next
                ' True as soon as any one mapped type passes; it does not require every type to
                ' pass.
                Return supportsJctType
            Case APIParamObj.ImpulseSectioning
                ' Impulse sectioning accepts only app number 9, which is narrower than forces
                ' output, since that also accepts 20.
                Return GetAppNumber("") = 9
            ' Members missing from the validity table throw here. Being in the label table is not
            ' enough.
            Case Else : Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Classifies parameter objects by XTS transient output support. Unlike the validity check, it
    ''' reads no application or analysis state, so the answer for a member is the same in every
    ''' context.
    ''' </summary>
    Friend Function APIParamSupportsXTSTransientOutput(paramObj As APIParamObj) As Boolean
        Select Case paramObj
            Case APIParamObj.PipeOutput, APIParamObj.PipeSlurryOutput, APIParamObj.JunctionCommonOutput, APIParamObj.JunctionHeatExchangerOutput, _
                APIParamObj.JunctionPumpOutput, APIParamObj.JunctionValveOutput, APIParamObj.JunctionTankOutput
                ' The True set is the general pipe and junction output objects plus slurry output.
                Return True
            ' The False members are listed explicitly instead of relying on Case Else. This leaves
            ' Case Else free to throw, so a member left out of this function fails loudly instead
            ' of silently reading as unsupported. The list includes transient, heat transfer and
            ' forces pipe outputs, every input object, the analysis objects and global results.
            Case APIParamObj.PipeTransientOutput, APIParamObj.PipeHeatTransferOutput, APIParamObj.PipeForcesOutput, _
                APIParamObj.PipeInput, APIParamObj.JunctionCommonInput, APIParamObj.JunctionAirValveInput, APIParamObj.JunctionAreaChangeInput, _
                APIParamObj.JunctionAssignedFlowInput, APIParamObj.JunctionAssignedPressureInput, APIParamObj.JunctionBranchInput, _
                APIParamObj.JunctionCheckValveInput, APIParamObj.JunctionControlValveInput, APIParamObj.JunctionElbowInput, _
                APIParamObj.JunctionGasAccumulatorInput, APIParamObj.JunctionGeneralComponentInput, APIParamObj.JunctionHeatExchangerInput, _
                APIParamObj.JunctionLiquidAccumulatorInput, APIParamObj.JunctionOrificeInput, APIParamObj.JunctionPumpInput, _
                APIParamObj.JunctionReliefValveInput, APIParamObj.JunctionScreenInput, APIParamObj.JunctionSprayInput, APIParamObj.JunctionSurgeTankInput, _
                APIParamObj.JunctionTankInput, APIParamObj.JunctionThreeWayValveInput, APIParamObj.JunctionValveInput, APIParamObj.JunctionVenturiInput, _
                APIParamObj.JunctionWeirInput, APIParamObj.TransientEventDataPoint, _
                APIParamObj.FluidProperties, APIParamObj.ImpulseSectioning, APIParamObj.GlobalResults
                Return False
            ' Unlisted members throw instead of defaulting to False.
            Case Else : Throw New NotImplementedException()
        End Select
    End Function

    ''' <summary>
    ''' Gives the value type reported for each pipe output parameter. Numeric quantities return
    ''' Single and descriptive ones return String. A member missing from both lists throws, so a new
    ''' pipe output needs a type assigned here before it can be used.
    ''' </summary>
    Friend Function APIParamPipeOutputType(pipeOutputParameter As APIParamPipeOutput) As Type
        Select Case pipeOutputParameter
            Case APIParamPipeOutput.VolFlowRateInlet, APIParamPipeOutput.VolFlowRateOutlet, APIParamPipeOutput.VolFlowRateAverage, APIParamPipeOutput.MassFlowRate, APIParamPipeOutput.VelocityInlet, APIParamPipeOutput.VelocityOutlet, APIParamPipeOutput.VelocityAverage, APIParamPipeOutput.PressureStaticInlet, APIParamPipeOutput.PressureStaticOutlet, APIParamPipeOutput.PressureStaticAverage, APIParamPipeOutput.PressureStagnationInlet, APIParamPipeOutput.PressureStagnationOutlet, APIParamPipeOutput.PressureStagnationAverage, APIParamPipeOutput.PressureStaticMaximum, APIParamPipeOutput.PressureStaticMinimum, APIParamPipeOutput.PressureDynamic, APIParamPipeOutput.PressureLossStaticTotal, APIParamPipeOutput.PressureLossStaticFrictionWall, APIParamPipeOutput.PressureLossStaticFrictionComponent, APIParamPipeOutput.PressureLossStaticAcceleration, APIParamPipeOutput.PressureLossGravity, APIParamPipeOutput.PressureLossStagTotal, APIParamPipeOutput.PressureGradientStagTotal, APIParamPipeOutput.PressureGradientFrictionWall, APIParamPipeOutput.PressureGradientGravity, APIParamPipeOutput.HeadGradient, APIParamPipeOutput.GradelineHydraulicInlet, APIParamPipeOutput.GradelineHydraulicOutlet, APIParamPipeOutput.GradelineEnergyInlet, APIParamPipeOutput.GradelineEnergyOutlet, APIParamPipeOutput.HeadLoss, APIParamPipeOutput.TemperatureStaticInlet, APIParamPipeOutput.TemperatureStaticOutlet, APIParamPipeOutput.TemperatureStaticAverage, APIParamPipeOutput.TemperatureStagnationInlet, APIParamPipeOutput.TemperatureStagnationOutlet, APIParamPipeOutput.TemperatureStagnationAverage, APIParamPipeOutput.TemperatureLossStagnation, APIParamPipeOutput.EnthalpyStaticInlet, APIParamPipeOutput.EnthalpyStaticOutlet, APIParamPipeOutput.EnthalpyStaticAverage, APIParamPipeOutput.EnthalpyStagnationInlet, APIParamPipeOutput.EnthalpyStagnationOutlet, APIParamPipeOutput.EnthalpyStagnationAverage, APIParamPipeOutput.EnthalpyLossStagnation, APIParamPipeOutput.DensityStaticInlet, APIParamPipeOutput.DensityStaticOutlet, APIParamPipeOutput.DensityStaticAverage, APIParamPipeOutput.DensityStagnationInlet, APIParamPipeOutput.DensityStagnationOutlet, APIParamPipeOutput.DensityStagnationAverage, APIParamPipeOutput.CompositionMassFraction, APIParamPipeOutput.CompositionMoleFraction, APIParamPipeOutput.ViscosityInlet, APIParamPipeOutput.ViscosityOutlet, APIParamPipeOutput.ViscosityAverage, APIParamPipeOutput.ConductivityInlet, APIParamPipeOutput.ConductivityOutlet, APIParamPipeOutput.ConductivityAverage, APIParamPipeOutput.SpecificHeatInlet, APIParamPipeOutput.SpecificHeatOutlet, APIParamPipeOutput.SpecificHeatAverage, APIParamPipeOutput.VaporPressureMinimum, APIParamPipeOutput.HeatRate, APIParamPipeOutput.HeatFlux, APIParamPipeOutput.TemperatureWallInlet, APIParamPipeOutput.TemperatureWallOutlet, APIParamPipeOutput.TemperatureWallAverage, APIParamPipeOutput.ResistanceWall, APIParamPipeOutput.VelocitySonicInlet, APIParamPipeOutput.VelocitySonicOutlet, APIParamPipeOutput.VelocitySonicAverage, APIParamPipeOutput.FlowEnergyInlet, APIParamPipeOutput.FlowEnergyOutlet, APIParamPipeOutput.ConvectionCoefInternal, APIParamPipeOutput.ConvectionCoefOverall, APIParamPipeOutput.HeatTransferArea, APIParamPipeOutput.MachNumberInlet, APIParamPipeOutput.MachNumberOutlet, APIParamPipeOutput.MachNumberAverage, APIParamPipeOutput.FrictionFactor, APIParamPipeOutput.ReynoldsNumberInlet, APIParamPipeOutput.ReynoldsNumberOutlet, APIParamPipeOutput.PrandtlNumber, APIParamPipeOutput.CompressibilityFactorInlet, APIParamPipeOutput.CompressibilityFactorOutlet, APIParamPipeOutput.CompressibilityFactorAverage, APIParamPipeOutput.GammaInlet, APIParamPipeOutput.GammaOutlet, APIParamPipeOutput.GammaAverage, APIParamPipeOutput.LossFactorFriction, APIParamPipeOutput.LossFactorComponents, APIParamPipeOutput.LossFactorTotal, APIParamPipeOutput.Length, APIParamPipeOutput.DiameterHydraulic, APIParamPipeOutput.AreaFlow, APIParamPipeOutput.TemperatureAmbient, APIParamPipeOutput.PipeCostValueTotal, APIParamPipeOutput.TemperatureSaturationInlet, APIParamPipeOutput.TemperatureSaturationOutlet, APIParamPipeOutput.TemperatureSuperheatInlet, APIParamPipeOutput.TemperatureSuperheatOutlet, APIParamPipeOutput.HeadDynamic, APIParamPipeOutput.ResidenceTime, APIParamPipeOutput.EquivalentLength, APIParamPipeOutput.ElevationInlet, APIParamPipeOutput.ElevationOutlet, APIParamPipeOutput.DesignFactor, APIParamPipeOutput.DesignFactorFittingsAndLosses, APIParamPipeOutput.DesignFactorHeatTransfer, APIParamPipeOutput.SpecificVolumeInlet, APIParamPipeOutput.SpecificVolumeOutlet, APIParamPipeOutput.SpecificVolumeAverage, APIParamPipeOutput.VolumetricFlowRateAccumulated, APIParamPipeOutput.MassFlowRateAccumulated, APIParamPipeOutput.EglAverage, APIParamPipeOutput.HglAverage, APIParamPipeOutput.PressureLossStaticFrictionTotal, APIParamPipeOutput.SubmergenceInlet, APIParamPipeOutput.SubmergenceOutlet, APIParamPipeOutput.DepthInlet, APIParamPipeOutput.DepthOutlet, APIParamPipeOutput.SubmergenceInletMargin, APIParamPipeOutput.SubmergenceOutletMargin, APIParamPipeOutput.TemperatureLossStatic, APIParamPipeOutput.ScaleFactor, APIParamPipeOutput.VolumeFluid, APIParamPipeOutput.Wavespeed , APIParamPipeOutput.PressureAmbientInlet, APIParamPipeOutput.PressureAmbientOutlet, APIParamPipeOutput.CommunicationTime, APIParamPipeOutput.EffectiveHazenWilliamsFactor, APIParamPipeOutput.VaporPressureMarginMinimum, APIParamPipeOutput.TemperatureOuterSurfaceInlet, APIParamPipeOutput.TemperatureOuterSurfaceOutlet, APIParamPipeOutput.TemperatureOuterSurfaceAverage, APIParamPipeOutput.ConvectionCoefExternal, APIParamPipeOutput.OriginalPipeCostValue, APIParamPipeOutput.ResistanceTotal, APIParamPipeOutput.ReynoldsNumberCritical, APIParamPipeOutput.MassFluid, APIParamPipeOutput.LaminarAndNonnewtonianCorrectionStrength, APIParamPipeOutput.DensityAtStpConditions, APIParamPipeOutput.DensityAtNormalConditions, APIParamPipeOutput.NusseltNumberInlet, APIParamPipeOutput.NusseltNumberOutlet, APIParamPipeOutput.NusseltNumberExteriorInlet, APIParamPipeOutput.NusseltNumberExteriorOutlet, APIParamPipeOutput.PrandtlNumberExteriorInlet, APIParamPipeOutput.PrandtlNumberExteriorOutlet, APIParamPipeOutput.GrashofNumberExteriorInlet, APIParamPipeOutput.GrashofNumberExteriorOutlet, APIParamPipeOutput.RayleighNumberExteriorInlet, APIParamPipeOutput.RayleighNumberExteriorOutlet, APIParamPipeOutput.ReynoldsNumberExteriorInlet, APIParamPipeOutput.ReynoldsNumberExteriorOutlet
                ' Every quantity in this list is reported as Single, including dimensionless
                ' numbers such as Mach, Prandtl and Nusselt and accumulated flow totals. Code that
                ' reads these values should expect 32-bit floating point, not Double.
                Return GetType(Single)
            Case APIParamPipeOutput.ReynoldsNumberAverage, APIParamPipeOutput.RoughnessParameter, APIParamPipeOutput.HeatTransferModel, APIParamPipeOutput.FluidName, APIParamPipeOutput.JunctionsConnected, APIParamPipeOutput.Material, APIParamPipeOutput.NominalSize, APIParamPipeOutput.ScheduleType, APIParamPipeOutput.NameOfPipe, APIParamPipeOutput.StatusOfPipe, APIParamPipeOutput.OriginalPipeNominalSize, APIParamPipeOutput.OriginalPipeTypeSchedule, APIParamPipeOutput.LaminarAndNonnewtonianCorrectionState
                ' Names, materials, sizes, schedules, status values, connected junctions and model
                ' selections are typed as String. The members here are not necessarily free text.
                Return GetType(String)
            ' A pipe output assigned to neither list throws rather than being given a guessed
            ' type.
            Case Else : Throw New NotImplementedException()
        End Select
    End Function

End Module
