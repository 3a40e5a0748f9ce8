' Translates enumeration values that name pipe output quantities into the fixed integer ids used
' inside the program, and for transient and heat-transfer outputs also reports whether each value
' is a Single or a String. Three groups are covered: steady-state pipe results, transient pipe
' results and steady-state pipe heat transfer results. Each function is one Select Case with a
' literal per member, and an unlisted value throws NotImplementedException rather than returning a
' default. The functions share no state, so they can be called in any order. Within the transient
' and heat-transfer groups, the type function and the id function accept the same members, so a
' caller can ask both about one value.
#Region "AFTAPI EPISTEME"

Partial Public Module AFTAPIParameters

#Region "Pipe"

#Region "Pipe Non-Transient Parameters"

    ''' <summary>
    ''' Returns the fixed internal id for a steady-state pipe output by matching the value against
    ''' one Case per member; nothing is computed. The ids rise with the case order but skip numbers,
    ''' so an id cannot be worked out from a member's position. For example, DensityStaticInlet is
    ''' the 46th case yet returns 50, because no case returns 46 to 49. A new member needs its own
    ''' Case here, or a call for it throws.
    ''' </summary>
    Friend Function APIParamPipeOutputEquivalentInternalId(
     ByVal pipeOutputParameter As APIParamPipeOutput) As Integer
        ' Select Case compares by value, so an integer cast to APIParamPipeOutput reaches Case
        ' Else unless it equals one of the listed members.
        Select Case pipeOutputParameter
            ' Ids 1 through 45 follow the case order one for one, from VolFlowRateInlet to
            ' EnthalpyLossStagnation; the first gap comes after that.
            Case APIParamPipeOutput.VolFlowRateInlet
                Return 1
            Case APIParamPipeOutput.VolFlowRateOutlet
                Return 2
            Case APIParamPipeOutput.VolFlowRateAverage
                Return 3
            Case APIParamPipeOutput.MassFlowRate
                Return 4
            Case APIParamPipeOutput.VelocityInlet
                Return 5
            Case APIParamPipeOutput.VelocityOutlet
                Return 6
            Case APIParamPipeOutput.VelocityAverage
                Return 7
            Case APIParamPipeOutput.PressureStaticInlet
                Return 8
            Case APIParamPipeOutput.PressureStaticOutlet
                Return 9
            Case APIParamPipeOutput.PressureStaticAverage
                Return 10
            Case APIParamPipeOutput.PressureStagnationInlet
                Return 11
            Case APIParamPipeOutput.PressureStagnationOutlet
                Return 12
            Case APIParamPipeOutput.PressureStagnationAverage
                Return 13
            Case APIParamPipeOutput.PressureStaticMaximum
                Return 14
            Case APIParamPipeOutput.PressureStaticMinimum
                Return 15
            Case APIParamPipeOutput.PressureDynamic
                Return 16
            Case APIParamPipeOutput.PressureLossStaticTotal
                Return 17
            Case APIParamPipeOutput.PressureLossStaticFrictionWall
                Return 18
            Case APIParamPipeOutput.PressureLossStaticFrictionComponent
                Return 19
            Case APIParamPipeOutput.PressureLossStaticAcceleration
                Return 20
            Case APIParamPipeOutput.PressureLossGravity
                Return 21
            Case APIParamPipeOutput.PressureLossStagTotal
                Return 22
            Case APIParamPipeOutput.PressureGradientStagTotal
                Return 23
            Case APIParamPipeOutput.PressureGradientFrictionWall
                Return 24
            Case APIParamPipeOutput.PressureGradientGravity
                Return 25
            Case APIParamPipeOutput.HeadGradient
                Return 26
            Case APIParamPipeOutput.GradelineHydraulicInlet
                Return 27
            Case APIParamPipeOutput.GradelineHydraulicOutlet
                Return 28
            Case APIParamPipeOutput.GradelineEnergyInlet
                Return 29
            Case APIParamPipeOutput.GradelineEnergyOutlet
                Return 30
            Case APIParamPipeOutput.HeadLoss
                Return 31
            Case APIParamPipeOutput.TemperatureStaticInlet
                Return 32
            Case APIParamPipeOutput.TemperatureStaticOutlet
                Return 33
            Case APIParamPipeOutput.TemperatureStaticAverage
                Return 34
            Case APIParamPipeOutput.TemperatureStagnationInlet
                Return 35
            Case APIParamPipeOutput.TemperatureStagnationOutlet
                Return 36
            Case APIParamPipeOutput.TemperatureStagnationAverage
                Return 37
            Case APIParamPipeOutput.TemperatureLossStagnation
                Return 38
            Case APIParamPipeOutput.EnthalpyStaticInlet
                Return 39
            Case APIParamPipeOutput.EnthalpyStaticOutlet
                Return 40
            Case APIParamPipeOutput.EnthalpyStaticAverage
                Return 41
            Case APIParamPipeOutput.EnthalpyStagnationInlet
                Return 42
            Case APIParamPipeOutput.EnthalpyStagnationOutlet
                Return 43
            Case APIParamPipeOutput.EnthalpyStagnationAverage
                Return 44
            Case APIParamPipeOutput.EnthalpyLossStagnation
                Return 45
            ' No case returns 46, 47, 48 or 49, so the ids jump here from 45 straight to 50.
            Case APIParamPipeOutput.DensityStaticInlet
                Return 50
            Case APIParamPipeOutput.DensityStaticOutlet
                Return 51
            Case APIParamPipeOutput.DensityStaticAverage
                Return 52
            Case APIParamPipeOutput.DensityStagnationInlet
                Return 53
            Case APIParamPipeOutput.DensityStagnationOutlet
                Return 54
            Case APIParamPipeOutput.DensityStagnationAverage
                Return 55
            Case APIParamPipeOutput.CompositionMassFraction
                Return 56
            Case APIParamPipeOutput.CompositionMoleFraction
                Return 57
            ' No case returns 58; the sequence goes from CompositionMoleFraction at 57 to this
            ' case at 59.
            Case APIParamPipeOutput.ViscosityInlet
                Return 59
            Case APIParamPipeOutput.ViscosityOutlet
                Return 60
            Case APIParamPipeOutput.ViscosityAverage
                Return 61
            Case APIParamPipeOutput.ConductivityInlet
                Return 62
            Case APIParamPipeOutput.ConductivityOutlet
                Return 63
            Case APIParamPipeOutput.ConductivityAverage
                Return 64
            Case APIParamPipeOutput.SpecificHeatInlet
                Return 65
            Case APIParamPipeOutput.SpecificHeatOutlet
                Return 66
            Case APIParamPipeOutput.SpecificHeatAverage
                Return 67
            Case APIParamPipeOutput.VaporPressureMinimum
                Return 68
            Case APIParamPipeOutput.HeatRate
                Return 69
            Case APIParamPipeOutput.HeatFlux
                Return 70
            Case APIParamPipeOutput.TemperatureWallInlet
                Return 71
            Case APIParamPipeOutput.TemperatureWallOutlet
                Return 72
            Case APIParamPipeOutput.TemperatureWallAverage
                Return 73
            Case APIParamPipeOutput.ResistanceWall
                Return 74
            Case APIParamPipeOutput.VelocitySonicInlet
                Return 75
            Case APIParamPipeOutput.VelocitySonicOutlet
                Return 76
            Case APIParamPipeOutput.VelocitySonicAverage
                Return 77
            Case APIParamPipeOutput.FlowEnergyInlet
                Return 78
            Case APIParamPipeOutput.FlowEnergyOutlet
                Return 79
            Case APIParamPipeOutput.ConvectionCoefInternal
                Return 80
            Case APIParamPipeOutput.ConvectionCoefOverall
                Return 81
            Case APIParamPipeOutput.HeatTransferArea
                Return 82
            Case APIParamPipeOutput.MachNumberInlet
                Return 83
            Case APIParamPipeOutput.MachNumberOutlet
                Return 84
            Case APIParamPipeOutput.MachNumberAverage
                Return 85
            Case APIParamPipeOutput.FrictionFactor
                Return 86
            Case APIParamPipeOutput.ReynoldsNumberInlet
                Return 87
            Case APIParamPipeOutput.ReynoldsNumberOutlet
                Return 88
            Case APIParamPipeOutput.ReynoldsNumberAverage
                Return 89
            ' 90 and 91 are skipped, so PrandtlNumber gets 92 right after ReynoldsNumberAverage at
            ' 89.
            Case APIParamPipeOutput.PrandtlNumber
                Return 92
            Case APIParamPipeOutput.CompressibilityFactorInlet
                Return 93
            Case APIParamPipeOutput.CompressibilityFactorOutlet
                Return 94
            Case APIParamPipeOutput.CompressibilityFactorAverage
                Return 95
            Case APIParamPipeOutput.GammaInlet
                Return 96
            Case APIParamPipeOutput.GammaOutlet
                Return 97
            Case APIParamPipeOutput.GammaAverage
                Return 98
            Case APIParamPipeOutput.LossFactorFriction
                Return 99
            Case APIParamPipeOutput.LossFactorComponents
                Return 100
            Case APIParamPipeOutput.LossFactorTotal
                Return 101
            Case APIParamPipeOutput.Length
                Return 102
            Case APIParamPipeOutput.DiameterHydraulic
                Return 103
            Case APIParamPipeOutput.AreaFlow
                Return 104
            Case APIParamPipeOutput.RoughnessParameter
                Return 105
            ' 106 is skipped, so the id goes from RoughnessParameter at 105 to this case at 107.
            Case APIParamPipeOutput.TemperatureAmbient
                Return 107
            Case APIParamPipeOutput.HeatTransferModel
                Return 108
            ' Name, status, material, size and schedule outputs share the same integer id space as
            ' the numeric results. The returned id alone does not show whether the value behind it
            ' is text or a number.
            Case APIParamPipeOutput.FluidName
                Return 109
            Case APIParamPipeOutput.JunctionsConnected
                Return 110
            Case APIParamPipeOutput.Material
                Return 111
            Case APIParamPipeOutput.NominalSize
                Return 112
            Case APIParamPipeOutput.ScheduleType
                Return 113
            Case APIParamPipeOutput.NameOfPipe
                Return 114
            Case APIParamPipeOutput.StatusOfPipe
                Return 115
            ' Ids 116 through 120 are skipped before this case. 122 is also skipped right after
            ' it, so the next case returns 123.
            Case APIParamPipeOutput.PipeCostValueTotal
                Return 121
            Case APIParamPipeOutput.TemperatureSaturationInlet
                Return 123
            Case APIParamPipeOutput.TemperatureSaturationOutlet
                Return 124
            Case APIParamPipeOutput.TemperatureSuperheatInlet
                Return 125
            Case APIParamPipeOutput.TemperatureSuperheatOutlet
                Return 126
            Case APIParamPipeOutput.HeadDynamic
                Return 127
            Case APIParamPipeOutput.ResidenceTime
                Return 128
            Case APIParamPipeOutput.EquivalentLength
                Return 129
            Case APIParamPipeOutput.ElevationInlet
                Return 130
            Case APIParamPipeOutput.ElevationOutlet
                Return 131
            Case APIParamPipeOutput.DesignFactor
                Return 132
            Case APIParamPipeOutput.DesignFactorFittingsAndLosses
                Return 133
            Case APIParamPipeOutput.DesignFactorHeatTransfer
                Return 134
            Case APIParamPipeOutput.SpecificVolumeInlet
                Return 135
            Case APIParamPipeOutput.SpecificVolumeOutlet
                Return 136
            Case APIParamPipeOutput.SpecificVolumeAverage
                Return 137
            Case APIParamPipeOutput.VolumetricFlowRateAccumulated
                Return 138
            Case APIParamPipeOutput.MassFlowRateAccumulated
                Return 139
            Case APIParamPipeOutput.EglAverage
                Return 140
            Case APIParamPipeOutput.HglAverage
                Return 141
            Case APIParamPipeOutput.PressureLossStaticFrictionTotal
                Return 142
            ' 143 to 145 are skipped between PressureLossStaticFrictionTotal at 142 and
            ' SubmergenceInlet at 146.
            Case APIParamPipeOutput.SubmergenceInlet
                Return 146
            Case APIParamPipeOutput.SubmergenceOutlet
                Return 147
            Case APIParamPipeOutput.DepthInlet
                Return 148
            Case APIParamPipeOutput.DepthOutlet
                Return 149
            Case APIParamPipeOutput.SubmergenceInletMargin
                Return 150
            Case APIParamPipeOutput.SubmergenceOutletMargin
                Return 151
            Case APIParamPipeOutput.TemperatureLossStatic
                Return 152
            Case APIParamPipeOutput.ScaleFactor
                Return 153
            Case APIParamPipeOutput.VolumeFluid
                Return 154
            ' 155 is skipped, so Wavespeed returns 156 right after VolumeFluid at 154.
            Case APIParamPipeOutput.Wavespeed
                Return 156
            Case APIParamPipeOutput.PressureAmbientInlet
                Return 157
            Case APIParamPipeOutput.PressureAmbientOutlet
                Return 158
            ' 159 to 161 are skipped, so the ids jump here from PressureAmbientOutlet at 158 to
            ' 162.
            Case APIParamPipeOutput.CommunicationTime
                Return 162
            Case APIParamPipeOutput.EffectiveHazenWilliamsFactor
                Return 163
            Case APIParamPipeOutput.VaporPressureMarginMinimum
                Return 164
            Case APIParamPipeOutput.TemperatureOuterSurfaceInlet
                Return 165
            Case APIParamPipeOutput.TemperatureOuterSurfaceOutlet
                Return 166
            Case APIParamPipeOutput.TemperatureOuterSurfaceAverage
                Return 167
            Case APIParamPipeOutput.ConvectionCoefExternal
                Return 168
            ' The three Original members get their own ids, 169 to 171. These are distinct from
            ' NominalSize (112), ScheduleType (113) and PipeCostValueTotal (121), so the two sets
            ' never map to the same id here.
            Case APIParamPipeOutput.OriginalPipeNominalSize
                Return 169
            Case APIParamPipeOutput.OriginalPipeTypeSchedule
                Return 170
            Case APIParamPipeOutput.OriginalPipeCostValue
                Return 171
            Case APIParamPipeOutput.ResistanceTotal
                Return 172
            Case APIParamPipeOutput.ReynoldsNumberCritical
                Return 173
            Case APIParamPipeOutput.MassFluid
                Return 174
            Case APIParamPipeOutput.LaminarAndNonnewtonianCorrectionStrength
                Return 175
            Case APIParamPipeOutput.LaminarAndNonnewtonianCorrectionState
                Return 176
            Case APIParamPipeOutput.DensityAtStpConditions
                Return 177
            Case APIParamPipeOutput.DensityAtNormalConditions
                Return 178
            Case APIParamPipeOutput.NusseltNumberInlet
                Return 179
            Case APIParamPipeOutput.NusseltNumberOutlet
                Return 180
            Case APIParamPipeOutput.NusseltNumberExteriorInlet
                Return 181
            Case APIParamPipeOutput.NusseltNumberExteriorOutlet
                Return 182
            Case APIParamPipeOutput.PrandtlNumberExteriorInlet
                Return 183
            Case APIParamPipeOutput.PrandtlNumberExteriorOutlet
                Return 184
            Case APIParamPipeOutput.GrashofNumberExteriorInlet
                Return 185
            Case APIParamPipeOutput.GrashofNumberExteriorOutlet
                Return 186
            Case APIParamPipeOutput.RayleighNumberExteriorInlet
                Return 187
            Case APIParamPipeOutput.RayleighNumberExteriorOutlet
                Return 188
            Case APIParamPipeOutput.ReynoldsNumberExteriorInlet
                Return 189
            ' 190 is the highest id this function returns. Together with the gaps listed above,
            ' this means the ids are not a dense range starting at 1.
            Case APIParamPipeOutput.ReynoldsNumberExteriorOutlet
                Return 190
            ' Any member without a Case, and any cast integer that matches no member, ends here.
            ' The caller then gets an exception instead of an id such as 0, which could be
            ' mistaken for a valid result.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
#End Region

#Region "Pipe Transient Parameters"

    ''' <summary>
    ''' Gives the .NET type of a transient pipe output value. Every member listed in the first Case
    ''' is Single, and Name alone is String. A caller can check this before reading or converting
    ''' the value. The function accepts the same 53 members as
    ''' APIParamPipeTransientOutputEquivalentInternalId below.
    ''' </summary>
    Friend Function APIParamPipeTransientOutputType(
     ByVal pipeOutputParameter As APIParamPipeTransientOutput) As Type
        Select Case pipeOutputParameter
            ' One multi-value Case holds all 52 numeric members. A new numeric transient member
            ' has to be added here and to the id function below, or each of those calls throws for
            ' it.
            Case APIParamPipeTransientOutput.PressureStagnation _
            , APIParamPipeTransientOutput.PressureStatic _
            , APIParamPipeTransientOutput.EGL _
            , APIParamPipeTransientOutput.HGL _
            , APIParamPipeTransientOutput.MassFlow _
            , APIParamPipeTransientOutput.MassFlowUp _
            , APIParamPipeTransientOutput.MassFlowDown _
            , APIParamPipeTransientOutput.VolFlow _
            , APIParamPipeTransientOutput.VolFlowUp _
            , APIParamPipeTransientOutput.VolFlowDown _
            , APIParamPipeTransientOutput.Velocity _
            , APIParamPipeTransientOutput.VelocityUp _
            , APIParamPipeTransientOutput.VelocityDown _
            , APIParamPipeTransientOutput.VaporVolume _
            , APIParamPipeTransientOutput.Elevation _
            , APIParamPipeTransientOutput.CumulativeLength _
            , APIParamPipeTransientOutput.MassFlowIntegrated _
            , APIParamPipeTransientOutput.MassFlowUpIntegrated _
            , APIParamPipeTransientOutput.MassFlowDownIntegrated _
            , APIParamPipeTransientOutput.VolFlowIntegrated _
            , APIParamPipeTransientOutput.VolFlowUpIntegrated _
            , APIParamPipeTransientOutput.VolFlowDownIntegrated _
            , APIParamPipeTransientOutput.LiquidHeight _
            , APIParamPipeTransientOutput.LiquidElevation _
            , APIParamPipeTransientOutput.PercentLiquidFull _
            , APIParamPipeTransientOutput.FileLiquidStation _
            , APIParamPipeTransientOutput.VmVsm _
            , APIParamPipeTransientOutput.Im _
            , APIParamPipeTransientOutput.FFactor _
            , APIParamPipeTransientOutput.ReynoldsNum _
            , APIParamPipeTransientOutput.ReynoldsNumUp _
            , APIParamPipeTransientOutput.ReynoldsNumDown _
            , APIParamPipeTransientOutput.Enthalpy _
            , APIParamPipeTransientOutput.EnthalpyStagnation _
            , APIParamPipeTransientOutput.Temperature _
            , APIParamPipeTransientOutput.TemperatureStagnation _
            , APIParamPipeTransientOutput.MachNumber _
            , APIParamPipeTransientOutput.Density _
            , APIParamPipeTransientOutput.DensityStagnation _
            , APIParamPipeTransientOutput.SonicVelocity _
            , APIParamPipeTransientOutput.Beta _
            , APIParamPipeTransientOutput.Gamma _
            , APIParamPipeTransientOutput.SpecificHeat _
            , APIParamPipeTransientOutput.DynamicViscosity _
            , APIParamPipeTransientOutput.TemperatureSaturation _
            , APIParamPipeTransientOutput.TemperatureSuperheat _
            , APIParamPipeTransientOutput.TemperatureInnerSurface _
            , APIParamPipeTransientOutput.TemperatureOuterSurface _
            , APIParamPipeTransientOutput.TemperatureSelectLocation _
            , APIParamPipeTransientOutput.MassFluidStation _
            , APIParamPipeTransientOutput.MassFluidPipeTotal _
            , APIParamPipeTransientOutput.VaporVolumePercent
                ' Single is a 32-bit floating-point type, so a value handled as this type carries
                ' roughly seven significant digits.
                Return GetType(System.Single)
            ' Name is the only transient member reported as text.
            Case APIParamPipeTransientOutput.Name
                Return GetType(System.String)
            ' Reached by members listed in neither Case. Because Name and the Single list together
            ' match the id function's 53 members, a value that fails here also fails there.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns the internal id for a transient pipe output. Unlike the steady-state map, these ids
    ''' run without gaps from 1 to 53 in case order, so each id equals the member's position in this
    ''' list. For example, PressureStagnation is first and returns 1, and VaporVolumePercent is 53rd
    ''' and returns 53. Inserting a Case in the middle without renumbering the following ones would
    ''' break that match.
    ''' </summary>
    Friend Function APIParamPipeTransientOutputEquivalentInternalId(
     ByVal pipeOutputParameter As APIParamPipeTransientOutput) As Integer
        Select Case pipeOutputParameter
            Case APIParamPipeTransientOutput.PressureStagnation
                Return 1
            Case APIParamPipeTransientOutput.PressureStatic
                Return 2
            Case APIParamPipeTransientOutput.EGL
                Return 3
            Case APIParamPipeTransientOutput.HGL
                Return 4
            Case APIParamPipeTransientOutput.MassFlow
                Return 5
            Case APIParamPipeTransientOutput.MassFlowUp
                Return 6
            Case APIParamPipeTransientOutput.MassFlowDown
                Return 7
            Case APIParamPipeTransientOutput.VolFlow
                Return 8
            Case APIParamPipeTransientOutput.VolFlowUp
                Return 9
            Case APIParamPipeTransientOutput.VolFlowDown
                Return 10
            Case APIParamPipeTransientOutput.Velocity
                Return 11
            Case APIParamPipeTransientOutput.VelocityUp
                Return 12
            Case APIParamPipeTransientOutput.VelocityDown
                Return 13
            Case APIParamPipeTransientOutput.VaporVolume
                Return 14
            Case APIParamPipeTransientOutput.Elevation
                Return 15
            Case APIParamPipeTransientOutput.CumulativeLength
                Return 16
            Case APIParamPipeTransientOutput.MassFlowIntegrated
                Return 17
            Case APIParamPipeTransientOutput.MassFlowUpIntegrated
                Return 18
            Case APIParamPipeTransientOutput.MassFlowDownIntegrated
                Return 19
            Case APIParamPipeTransientOutput.VolFlowIntegrated
                Return 20
            Case APIParamPipeTransientOutput.VolFlowUpIntegrated
                Return 21
            Case APIParamPipeTransientOutput.VolFlowDownIntegrated
                Return 22
            Case APIParamPipeTransientOutput.LiquidHeight
                Return 23
            Case APIParamPipeTransientOutput.LiquidElevation
                Return 24
            Case APIParamPipeTransientOutput.PercentLiquidFull
                Return 25
            Case APIParamPipeTransientOutput.FileLiquidStation
                Return 26
            ' Name sits at 27, among the numeric members, while the type function above handles it
            ' in its own Case. Pairing this id with APIParamPipeTransientOutputType gives String
            ' for 27 and Single for every other id from 1 to 53.
            Case APIParamPipeTransientOutput.Name
                Return 27
            Case APIParamPipeTransientOutput.VmVsm
                Return 28
            Case APIParamPipeTransientOutput.Im
                Return 29
            Case APIParamPipeTransientOutput.FFactor
                Return 30
            Case APIParamPipeTransientOutput.ReynoldsNum
                Return 31
            Case APIParamPipeTransientOutput.ReynoldsNumUp
                Return 32
            Case APIParamPipeTransientOutput.ReynoldsNumDown
                Return 33
            Case APIParamPipeTransientOutput.Enthalpy
                Return 34
            Case APIParamPipeTransientOutput.EnthalpyStagnation
                Return 35
            Case APIParamPipeTransientOutput.Temperature
                Return 36
            Case APIParamPipeTransientOutput.TemperatureStagnation
                Return 37
            Case APIParamPipeTransientOutput.MachNumber
                Return 38
            Case APIParamPipeTransientOutput.Density
                Return 39
            Case APIParamPipeTransientOutput.DensityStagnation
                Return 40
            Case APIParamPipeTransientOutput.SonicVelocity
                Return 41
            Case APIParamPipeTransientOutput.Beta
                Return 42
            Case APIParamPipeTransientOutput.Gamma
                Return 43
            Case APIParamPipeTransientOutput.SpecificHeat
                Return 44
            Case APIParamPipeTransientOutput.DynamicViscosity
                Return 45
            Case APIParamPipeTransientOutput.TemperatureSaturation
                Return 46
            Case APIParamPipeTransientOutput.TemperatureSuperheat
                Return 47
            Case APIParamPipeTransientOutput.TemperatureInnerSurface
                Return 48
            Case APIParamPipeTransientOutput.TemperatureOuterSurface
                Return 49
            Case APIParamPipeTransientOutput.TemperatureSelectLocation
                Return 50
            Case APIParamPipeTransientOutput.MassFluidStation
                Return 51
            Case APIParamPipeTransientOutput.MassFluidPipeTotal
                Return 52
            Case APIParamPipeTransientOutput.VaporVolumePercent
                Return 53
            ' Values with no Case here throw, the same way they do in
            ' APIParamPipeTransientOutputType.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
#End Region

#Region "Pipe Heat Transfer Steady State Parameters"
    ''' <summary>
    ''' Gives the .NET type of a steady-state heat transfer output. Name is String and every other
    ''' listed member is Single. It accepts exactly the 30 members handled by
    ''' APIParamPipeHeatTransferOutputEquivalentInternalId below. A member missing from either
    ''' Select Case makes that call throw.
    ''' </summary>
    Friend Function APIParamPipeHeatTransferOutputType(
      ByVal pipeHeatTransferOutputParameter As APIParamPipeHeatTransferOutput) As Type
        Select Case pipeHeatTransferOutputParameter
            Case APIParamPipeHeatTransferOutput.Name
                Return GetType(System.String)
            ' The two members spelled with TemperatureoFluid appear at different places in this
            ' list, one near the end and one last. Both return Single, since the order of names
            ' inside one Case line has no effect on the result.
            Case APIParamPipeHeatTransferOutput.TemperatureFluidInlet _
            , APIParamPipeHeatTransferOutput.TemperatureInWallInlet _
            , APIParamPipeHeatTransferOutput.TemperatureOutWallInlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul1Inlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul2Inlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul3Inlet _
            , APIParamPipeHeatTransferOutput.TemperatureFluidOutlet _
            , APIParamPipeHeatTransferOutput.TemperatureInWallOutlet _
            , APIParamPipeHeatTransferOutput.TemperatureOutWallOutlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul1Outlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul2Outlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul3Outlet _
            , APIParamPipeHeatTransferOutput.TemperatureAmbient _
            , APIParamPipeHeatTransferOutput.TemperatureInsul1InsideInlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul2InsideInlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul3InsideInlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul1InsideOutlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul2InsideOutlet _
            , APIParamPipeHeatTransferOutput.TemperatureInsul3InsideOutlet _
            , APIParamPipeHeatTransferOutput.TemperatureoFluidOutlet _
            , APIParamPipeHeatTransferOutput.HeatRate _
            , APIParamPipeHeatTransferOutput.HeatFlux _
            , APIParamPipeHeatTransferOutput.ConductivityInsul1Inlet _
            , APIParamPipeHeatTransferOutput.ConductivityInsul2Inlet _
            , APIParamPipeHeatTransferOutput.ConductivityInsul3Inlet _
            , APIParamPipeHeatTransferOutput.ConductivityInsul1Outlet _
            , APIParamPipeHeatTransferOutput.ConductivityInsul2Outlet _
            , APIParamPipeHeatTransferOutput.ConductivityInsul3Outlet _
            , APIParamPipeHeatTransferOutput.TemperatureoFluidInlet
                ' All 29 non-name heat transfer members return Single here, including the heat
                ' rate, heat flux and insulation conductivity entries.
                Return GetType(System.Single)
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns the internal id for a steady-state heat transfer output. Here Name is 1, whereas it
    ''' is 27 in the transient map, so ids from the two groups cannot be swapped. Each value from 1
    ''' to 30 is returned by exactly one case. However, the case order differs from the id order for
    ''' two members, so an id cannot be read off a member's position in the list.
    ''' </summary>
    Friend Function APIParamPipeHeatTransferOutputEquivalentInternalId(
     ByVal pipeHeatTransferOutputParameter As APIParamPipeHeatTransferOutput) As Integer
        Select Case pipeHeatTransferOutputParameter
            Case APIParamPipeHeatTransferOutput.Name
                Return 1
            Case APIParamPipeHeatTransferOutput.TemperatureFluidInlet
                Return 2
            Case APIParamPipeHeatTransferOutput.TemperatureInWallInlet
                Return 3
            Case APIParamPipeHeatTransferOutput.TemperatureOutWallInlet
                Return 4
            Case APIParamPipeHeatTransferOutput.TemperatureInsul1Inlet
                Return 5
            Case APIParamPipeHeatTransferOutput.TemperatureInsul2Inlet
                Return 6
            Case APIParamPipeHeatTransferOutput.TemperatureInsul3Inlet
                Return 7
            Case APIParamPipeHeatTransferOutput.TemperatureFluidOutlet
                Return 8
            Case APIParamPipeHeatTransferOutput.TemperatureInWallOutlet
                Return 9
            Case APIParamPipeHeatTransferOutput.TemperatureOutWallOutlet
                Return 10
            Case APIParamPipeHeatTransferOutput.TemperatureInsul1Outlet
                Return 11
            Case APIParamPipeHeatTransferOutput.TemperatureInsul2Outlet
                Return 12
            Case APIParamPipeHeatTransferOutput.TemperatureInsul3Outlet
                Return 13
            Case APIParamPipeHeatTransferOutput.TemperatureAmbient
                Return 14
            Case APIParamPipeHeatTransferOutput.TemperatureInsul1InsideInlet
                Return 15
            Case APIParamPipeHeatTransferOutput.TemperatureInsul2InsideInlet
                Return 16
            Case APIParamPipeHeatTransferOutput.TemperatureInsul3InsideInlet
                Return 17
            Case APIParamPipeHeatTransferOutput.TemperatureInsul1InsideOutlet
                Return 18
            Case APIParamPipeHeatTransferOutput.TemperatureInsul2InsideOutlet
                Return 19
            Case APIParamPipeHeatTransferOutput.TemperatureInsul3InsideOutlet
                Return 20
            ' This case returns 22, not 21. Id 21 belongs to TemperatureoFluidInlet, whose case is
            ' written last, so the case order and the id order differ from this point.
            Case APIParamPipeHeatTransferOutput.TemperatureoFluidOutlet
                Return 22
            Case APIParamPipeHeatTransferOutput.HeatRate
                Return 23
            Case APIParamPipeHeatTransferOutput.HeatFlux
                Return 24
            Case APIParamPipeHeatTransferOutput.ConductivityInsul1Inlet
                Return 25
            Case APIParamPipeHeatTransferOutput.ConductivityInsul2Inlet
                Return 26
            Case APIParamPipeHeatTransferOutput.ConductivityInsul3Inlet
                Return 27
            Case APIParamPipeHeatTransferOutput.ConductivityInsul1Outlet
                Return 28
            Case APIParamPipeHeatTransferOutput.ConductivityInsul2Outlet
                Return 29
            Case APIParamPipeHeatTransferOutput.ConductivityInsul3Outlet
                Return 30
            ' Written last but returns 21, which fills the number skipped above. Select Case
            ' matches by value, so where this case sits in the list does not change what it
            ' returns.
            Case APIParamPipeHeatTransferOutput.TemperatureoFluidInlet
                Return 21
            ' Values with no Case here throw, the same way they do in
            ' APIParamPipeHeatTransferOutputType.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region

#End Region

End Module

#End Region
