' Maps the API's output-parameter enums for slurry pipes, pipe force sets, common junction results
' and heat exchanger junctions to the .NET type of each value and, for the first three enums, to
' an internal identifier. Every function is one Select Case over its enum and keeps no state, so
' the functions can be called in any order. A member that is not named in a case reaches Case Else
' and throws NotImplementedException. This includes a newly added enum member and any integer cast
' to the enum that matches no member. For the type lookup and id lookup of one enum both to
' succeed, each new member has to be added to both functions. Slurry and junction-common ids are
' plain Integers, while force ids are members of GlobalDeclarations.ForceSumOutputEnum.
Partial Public Module AFTAPIParameters

#Region "AFTAPIParamPipeSlurry"

    ''' <summary>
    ''' Returns the .NET type of the value for one slurry pipe output. The only split is text versus
    ''' number: Name is String, every other listed member is Single, and anything unlisted throws.
    ''' </summary>
    Friend Function APIParamPipeSlurryOutputType(ByVal Parameter As APIParamPipeSlurryOutput) As Type
        Select Case Parameter
            ' Name is the only slurry output typed as String, so it is the one member whose value
            ' is text rather than a number.
            Case APIParamPipeSlurryOutput.Name
                Return GetType(String)
            ' All 87 numeric slurry outputs share this single Case, listed in the same order as
            ' their ids in APIParamPipeSlurryOutputEquivalentInternalId. Keeping that order makes
            ' it easy to check that both functions cover the same 88 members. Each Case value
            ' appears only once, so matching does not depend on the order of the Case clauses.
            Case APIParamPipeSlurryOutput.Cv,
                APIParamPipeSlurryOutput.Cm,
                APIParamPipeSlurryOutput.RhoMix,
                APIParamPipeSlurryOutput.RhoSolid,
                APIParamPipeSlurryOutput.RhoFluid,
                APIParamPipeSlurryOutput.Iw,
                APIParamPipeSlurryOutput.Im,
                APIParamPipeSlurryOutput.Jm,
                APIParamPipeSlurryOutput.ViscMix,
                APIParamPipeSlurryOutput.ViscFluid,
                APIParamPipeSlurryOutput.V50,
                APIParamPipeSlurryOutput.Vt50,
                APIParamPipeSlurryOutput.Vsm50,
                APIParamPipeSlurryOutput.M,
                APIParamPipeSlurryOutput.d50,
                APIParamPipeSlurryOutput.d85,
                APIParamPipeSlurryOutput.PipeDia,
                APIParamPipeSlurryOutput.dHw,
                APIParamPipeSlurryOutput.dHm,
                APIParamPipeSlurryOutput.dPw,
                APIParamPipeSlurryOutput.dPm,
                APIParamPipeSlurryOutput.Velocity,
                APIParamPipeSlurryOutput.Mdot,
                APIParamPipeSlurryOutput.MdotSolids,
                APIParamPipeSlurryOutput.MdotLiquid,
                APIParamPipeSlurryOutput.Q,
                APIParamPipeSlurryOutput.QSolids,
                APIParamPipeSlurryOutput.QLiquid,
                APIParamPipeSlurryOutput.Chw,
                APIParamPipeSlurryOutput.Angle,
                APIParamPipeSlurryOutput.Re,
                APIParamPipeSlurryOutput.DeliveredSolids,
                APIParamPipeSlurryOutput.Fm,
                APIParamPipeSlurryOutput.Fw,
                APIParamPipeSlurryOutput.ImIw_SmSw,
                APIParamPipeSlurryOutput.ImIw,
                APIParamPipeSlurryOutput.VsmRatio,
                APIParamPipeSlurryOutput.SEC,
                APIParamPipeSlurryOutput.VMin,
                APIParamPipeSlurryOutput.ImMin,
                APIParamPipeSlurryOutput.QMin,
                APIParamPipeSlurryOutput.MdotMin,
                APIParamPipeSlurryOutput.VStandard,
                APIParamPipeSlurryOutput.JmStandard,
                APIParamPipeSlurryOutput.QStandard,
                APIParamPipeSlurryOutput.MdotStandard,
                APIParamPipeSlurryOutput.Vs,
                APIParamPipeSlurryOutput.VsRatio,
                APIParamPipeSlurryOutput.BetaAngle,
                APIParamPipeSlurryOutput.V1,
                APIParamPipeSlurryOutput.V2,
                APIParamPipeSlurryOutput.Xf,
                APIParamPipeSlurryOutput.Xp,
                APIParamPipeSlurryOutput.Xh,
                APIParamPipeSlurryOutput.Xs,
                APIParamPipeSlurryOutput.i1,
                APIParamPipeSlurryOutput.i2,
                APIParamPipeSlurryOutput.i3,
                APIParamPipeSlurryOutput.i4,
                APIParamPipeSlurryOutput.j1,
                APIParamPipeSlurryOutput.j2,
                APIParamPipeSlurryOutput.j3,
                APIParamPipeSlurryOutput.j4,
                APIParamPipeSlurryOutput.dPm1,
                APIParamPipeSlurryOutput.dPm2,
                APIParamPipeSlurryOutput.dPm3,
                APIParamPipeSlurryOutput.dPm4,
                APIParamPipeSlurryOutput.V50h,
                APIParamPipeSlurryOutput.V50s,
                APIParamPipeSlurryOutput.Vsmh,
                APIParamPipeSlurryOutput.Vsms,
                APIParamPipeSlurryOutput.d50p,
                APIParamPipeSlurryOutput.d50h,
                APIParamPipeSlurryOutput.d50s,
                APIParamPipeSlurryOutput.ds,
                APIParamPipeSlurryOutput.CCA,
                APIParamPipeSlurryOutput.CCA95,
                APIParamPipeSlurryOutput.HomogeneousCv,
                APIParamPipeSlurryOutput.HeterogeneousCv,
                APIParamPipeSlurryOutput.HomogeneousDensity,
                APIParamPipeSlurryOutput.HomogeneousViscosity,
                APIParamPipeSlurryOutput.Homogeneousfriction,
                APIParamPipeSlurryOutput.Homogeneousi,
                APIParamPipeSlurryOutput.Heterogeneousi,
                APIParamPipeSlurryOutput.d95,
                APIParamPipeSlurryOutput.tau,
                APIParamPipeSlurryOutput.He
                Return GetType(Single)
            ' Reached for a member absent from both Case lists, so a new slurry output fails
            ' loudly here until it is given a type.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Returns the internal Integer id for a slurry pipe output. The ids run 1 to 88 with no gaps,
    ''' following the same order as the members in the type function. For example, Cv gives 2 and He
    ''' gives 88.
    ''' </summary>
    Friend Function APIParamPipeSlurryOutputEquivalentInternalId(ByVal Parameter As APIParamPipeSlurryOutput) As Integer
        Select Case Parameter
            'Most enums start at 1 so the id must be increasing 1
            Case APIParamPipeSlurryOutput.Name
                ' Name holds the first id, 1, and the numeric outputs follow from 2 upward. Any id
                ' removed or repeated in this run breaks the one-step increase that the comment
                ' above requires.
                Return 1
            Case APIParamPipeSlurryOutput.Cv
                Return 2
            Case APIParamPipeSlurryOutput.Cm
                Return 3
            Case APIParamPipeSlurryOutput.RhoMix
                Return 4
            Case APIParamPipeSlurryOutput.RhoSolid
                Return 5
            Case APIParamPipeSlurryOutput.RhoFluid
                Return 6
            Case APIParamPipeSlurryOutput.Iw
                Return 7
            Case APIParamPipeSlurryOutput.Im
                Return 8
            Case APIParamPipeSlurryOutput.Jm
                Return 9
            Case APIParamPipeSlurryOutput.ViscMix
                Return 10
            Case APIParamPipeSlurryOutput.ViscFluid
                Return 11
            Case APIParamPipeSlurryOutput.V50
                Return 12
            Case APIParamPipeSlurryOutput.Vt50
                Return 13
            Case APIParamPipeSlurryOutput.Vsm50
                Return 14
            ' M sits in the middle of the run at 15, directly between Vsm50 at 14 and d50 at 16.
            ' Each id equals the position of its member in this list.
            Case APIParamPipeSlurryOutput.M
                Return 15
            Case APIParamPipeSlurryOutput.d50
                Return 16
            Case APIParamPipeSlurryOutput.d85
                Return 17
            Case APIParamPipeSlurryOutput.PipeDia
                Return 18
            Case APIParamPipeSlurryOutput.dHw
                Return 19
            Case APIParamPipeSlurryOutput.dHm
                Return 20
            Case APIParamPipeSlurryOutput.dPw
                Return 21
            Case APIParamPipeSlurryOutput.dPm
                Return 22
            Case APIParamPipeSlurryOutput.Velocity
                Return 23
            Case APIParamPipeSlurryOutput.Mdot
                Return 24
            Case APIParamPipeSlurryOutput.MdotSolids
                Return 25
            Case APIParamPipeSlurryOutput.MdotLiquid
                Return 26
            Case APIParamPipeSlurryOutput.Q
                Return 27
            Case APIParamPipeSlurryOutput.QSolids
                Return 28
            Case APIParamPipeSlurryOutput.QLiquid
                Return 29
            Case APIParamPipeSlurryOutput.Chw
                Return 30
            Case APIParamPipeSlurryOutput.Angle
                Return 31
            Case APIParamPipeSlurryOutput.Re
                Return 32
            Case APIParamPipeSlurryOutput.DeliveredSolids
                Return 33
            Case APIParamPipeSlurryOutput.Fm
                Return 34
            Case APIParamPipeSlurryOutput.Fw
                Return 35
            Case APIParamPipeSlurryOutput.ImIw_SmSw
                Return 36
            Case APIParamPipeSlurryOutput.ImIw
                Return 37
            Case APIParamPipeSlurryOutput.VsmRatio
                Return 38
            Case APIParamPipeSlurryOutput.SEC
                Return 39
            ' VMin through MdotMin take 40 to 43, and VStandard through MdotStandard take 44 to
            ' 47, with no gap between the two groups.
            Case APIParamPipeSlurryOutput.VMin
                Return 40
            Case APIParamPipeSlurryOutput.ImMin
                Return 41
            Case APIParamPipeSlurryOutput.QMin
                Return 42
            Case APIParamPipeSlurryOutput.MdotMin
                Return 43
            Case APIParamPipeSlurryOutput.VStandard
                Return 44
            Case APIParamPipeSlurryOutput.JmStandard
                Return 45
            Case APIParamPipeSlurryOutput.QStandard
                Return 46
            Case APIParamPipeSlurryOutput.MdotStandard
                Return 47
            Case APIParamPipeSlurryOutput.Vs
                Return 48
            Case APIParamPipeSlurryOutput.VsRatio
                Return 49
            Case APIParamPipeSlurryOutput.BetaAngle
                Return 50
            Case APIParamPipeSlurryOutput.V1
                Return 51
            Case APIParamPipeSlurryOutput.V2
                Return 52
            Case APIParamPipeSlurryOutput.Xf
                Return 53
            Case APIParamPipeSlurryOutput.Xp
                Return 54
            Case APIParamPipeSlurryOutput.Xh
                Return 55
            Case APIParamPipeSlurryOutput.Xs
                Return 56
            ' The numbered members i1 to i4 and j1 to j4 take 57 to 64 in their numeric order, and
            ' dPm1 to dPm4 continue at 65 to 68.
            Case APIParamPipeSlurryOutput.i1
                Return 57
            Case APIParamPipeSlurryOutput.i2
                Return 58
            Case APIParamPipeSlurryOutput.i3
                Return 59
            Case APIParamPipeSlurryOutput.i4
                Return 60
            Case APIParamPipeSlurryOutput.j1
                Return 61
            Case APIParamPipeSlurryOutput.j2
                Return 62
            Case APIParamPipeSlurryOutput.j3
                Return 63
            Case APIParamPipeSlurryOutput.j4
                Return 64
            Case APIParamPipeSlurryOutput.dPm1
                Return 65
            Case APIParamPipeSlurryOutput.dPm2
                Return 66
            Case APIParamPipeSlurryOutput.dPm3
                Return 67
            Case APIParamPipeSlurryOutput.dPm4
                Return 68
            Case APIParamPipeSlurryOutput.V50h
                Return 69
            Case APIParamPipeSlurryOutput.V50s
                Return 70
            Case APIParamPipeSlurryOutput.Vsmh
                Return 71
            Case APIParamPipeSlurryOutput.Vsms
                Return 72
            Case APIParamPipeSlurryOutput.d50p
                Return 73
            Case APIParamPipeSlurryOutput.d50h
                Return 74
            Case APIParamPipeSlurryOutput.d50s
                Return 75
            Case APIParamPipeSlurryOutput.ds
                Return 76
            Case APIParamPipeSlurryOutput.CCA
                Return 77
            Case APIParamPipeSlurryOutput.CCA95
                Return 78
            Case APIParamPipeSlurryOutput.HomogeneousCv
                Return 79
            Case APIParamPipeSlurryOutput.HeterogeneousCv
                Return 80
            Case APIParamPipeSlurryOutput.HomogeneousDensity
                Return 81
            Case APIParamPipeSlurryOutput.HomogeneousViscosity
                Return 82
            Case APIParamPipeSlurryOutput.Homogeneousfriction
                Return 83
            Case APIParamPipeSlurryOutput.Homogeneousi
                Return 84
            Case APIParamPipeSlurryOutput.Heterogeneousi
                Return 85
            Case APIParamPipeSlurryOutput.d95
                Return 86
            Case APIParamPipeSlurryOutput.tau
                Return 87
            ' He holds 88, the highest slurry id. A new member keeps the one-step sequence only if
            ' it takes 89 and is appended here, and it must also be added to the type function.
            Case APIParamPipeSlurryOutput.He
                Return 88
            ' Throws for any slurry member without an id, including one that was given a type but
            ' not added here.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
#End Region

#Region "AFTAPIParamPipeForcesOutput"

    ''' <summary>
    ''' Returns the .NET type of one pipe force-set output. Force values and their times are Single,
    ''' node and station references are Integer, and ForceSetName is String.
    ''' </summary>
    Friend Function APIParamPipeForcesOutputType(ByVal Parameter As APIParamPipeForcesOutput) As Type
        Select Case Parameter
            Case APIParamPipeForcesOutput.ForceSetName
                Return GetType(String)
            ' These 11 members are the force statistics and the times at which the extremes occur.
            ' PeaktoPeak is grouped here with the other Singles even though it comes last in the
            ' id function.
            Case APIParamPipeForcesOutput.MaxAbsForce,
                APIParamPipeForcesOutput.MaxAbsForceTime,
                APIParamPipeForcesOutput.MaxPositiveForce,
                APIParamPipeForcesOutput.MaxPositiveForceTime,
                APIParamPipeForcesOutput.MaxNegativeForce,
                APIParamPipeForcesOutput.MaxNegativeForceTime,
                APIParamPipeForcesOutput.MinForce,
                APIParamPipeForcesOutput.MinForceTime,
                APIParamPipeForcesOutput.AvgForce,
                APIParamPipeForcesOutput.RMS,
                APIParamPipeForcesOutput.PeaktoPeak
                Return GetType(Single)
            ' FromNode, FromNodeStation, ToNode and ToNodeStation are the only Integer-typed
            ' outputs in this file besides the heat exchanger's ThermalLink.
            Case APIParamPipeForcesOutput.FromNode,
                APIParamPipeForcesOutput.FromNodeStation,
                APIParamPipeForcesOutput.ToNode,
                APIParamPipeForcesOutput.ToNodeStation
                Return GetType(Integer)
            Case Else
                ' The fully qualified System.NotImplementedException is the same type as the
                ' unqualified one thrown by the other functions.
                Throw New System.NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Unlike the slurry and junction-common lookups, this one returns a member of
    ''' GlobalDeclarations.ForceSumOutputEnum rather than a bare Integer. Each API member maps to
    ''' the enum member whose name is the same with the forcesumoutput prefix, so MaxAbsForce gives
    ''' forcesumoutputMaxAbsForce. The numeric values behind those members are not visible here.
    ''' </summary>
    Friend Function APIParamPipeForcesOutputEquivalentInternalId(ByVal Parameter As APIParamPipeForcesOutput) As GlobalDeclarations.ForceSumOutputEnum
        Select Case Parameter
            Case APIParamPipeForcesOutput.ForceSetName
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputForceSetName
            Case APIParamPipeForcesOutput.MaxAbsForce
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMaxAbsForce
            Case APIParamPipeForcesOutput.MaxAbsForceTime
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMaxAbsForceTime
            Case APIParamPipeForcesOutput.MaxPositiveForce
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMaxPositiveForce
            Case APIParamPipeForcesOutput.MaxPositiveForceTime
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMaxPositiveForceTime
            Case APIParamPipeForcesOutput.MaxNegativeForce
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMaxNegativeForce
            Case APIParamPipeForcesOutput.MaxNegativeForceTime
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMaxNegativeForceTime
            Case APIParamPipeForcesOutput.MinForce
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMinForce
            Case APIParamPipeForcesOutput.MinForceTime
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputMinForceTime
            Case APIParamPipeForcesOutput.AvgForce
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputAvgForce
            Case APIParamPipeForcesOutput.RMS
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputRMS
            ' The four Integer-typed node and station members map one-to-one, just as the Single
            ' and String members above them do.
            Case APIParamPipeForcesOutput.FromNode
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputFromNode
            Case APIParamPipeForcesOutput.FromNodeStation
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputFromNodeStation
            Case APIParamPipeForcesOutput.ToNode
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputToNode
            Case APIParamPipeForcesOutput.ToNodeStation
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputToNodeStation
            ' PeaktoPeak is the last case here but is typed together with the other Singles. The
            ' two functions list members in different orders, so coverage has to be compared by
            ' name rather than by position.
            Case APIParamPipeForcesOutput.PeaktoPeak
                Return GlobalDeclarations.ForceSumOutputEnum.forcesumoutputPeaktoPeak
            ' Any force output missing from this list throws, even if the type function already
            ' accepts it.
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function


#End Region

#Region "AFTAPIParamJunctionCommonOutput"

    ''' <summary>
    ''' Returns the .NET type of one output shared by all junctions. Numeric results such as
    ''' pressures, temperatures, enthalpies, flows and restriction values are Single. Descriptive
    ''' results are String, and unlisted members throw.
    ''' </summary>
    Friend Function APIParamJunctionCommonOutputType(ByVal junctionCommonOutputParameter As APIParamJunctionCommonOutput) As Type
        Select Case junctionCommonOutputParameter
            ' 52 numeric members are grouped here. They do not follow the id order: for example,
            ' ElevationOutlet has id 51, yet it is listed after MachNumberAtRestriction and before
            ' the pressure-loss members. The last three lines differ only in indentation, which
            ' has no effect on matching.
            Case APIParamJunctionCommonOutput.PressureStaticInlet,
                    APIParamJunctionCommonOutput.PressureStaticOutlet,
                    APIParamJunctionCommonOutput.PressureStagnationInlet,
                    APIParamJunctionCommonOutput.PressureStagnationOutlet,
                    APIParamJunctionCommonOutput.PressureLossStaticTotal,
                    APIParamJunctionCommonOutput.PressureLossStagnationTotal,
                    APIParamJunctionCommonOutput.GradelineHydraulicInlet,
                    APIParamJunctionCommonOutput.GradelineHydraulicOutlet,
                    APIParamJunctionCommonOutput.GradelineEnergyInlet,
                    APIParamJunctionCommonOutput.GradelineEnergyOutlet,
                    APIParamJunctionCommonOutput.HeadLossAcrossJunction,
                    APIParamJunctionCommonOutput.TemperatureStaticInlet,
                    APIParamJunctionCommonOutput.TemperatureStaticOutlet,
                    APIParamJunctionCommonOutput.TemperatureStagnationInlet,
                    APIParamJunctionCommonOutput.TemperatureStagnationOutlet,
                    APIParamJunctionCommonOutput.TemperatureLossStagnation,
                    APIParamJunctionCommonOutput.EnthalpyStaticInlet,
                    APIParamJunctionCommonOutput.EnthalpyStaticOutlet,
                    APIParamJunctionCommonOutput.EnthalpyStagnationInlet,
                    APIParamJunctionCommonOutput.EnthalpyStagnationOutlet,
                    APIParamJunctionCommonOutput.EnthalpyLossStagnation,
                    APIParamJunctionCommonOutput.MassFlowRateNetAtJunction,
                    APIParamJunctionCommonOutput.VolFlowRateNetAtJunction,
                    APIParamJunctionCommonOutput.MassFlowRateThroughJunction,
                    APIParamJunctionCommonOutput.VolFlowRateThroughJunction,
                    APIParamJunctionCommonOutput.CompositionMassFraction,
                    APIParamJunctionCommonOutput.CompositionMoleFraction,
                    APIParamJunctionCommonOutput.SonicFlowArea,
                    APIParamJunctionCommonOutput.HeatRateNetIntoSystem,
                    APIParamJunctionCommonOutput.ElevationInlet,
                    APIParamJunctionCommonOutput.LossFactorK,
                    APIParamJunctionCommonOutput.JctCostValueTotal,
                    APIParamJunctionCommonOutput.PressureStaticRestriction,
                    APIParamJunctionCommonOutput.TemperatureStaticRestriction,
                    APIParamJunctionCommonOutput.EnthalpyStaticRestriction,
                    APIParamJunctionCommonOutput.DensityStaticRestriction,
                    APIParamJunctionCommonOutput.VelocityAtRestriction,
                    APIParamJunctionCommonOutput.MachNumberAtRestriction,
                    APIParamJunctionCommonOutput.ElevationOutlet,
                    APIParamJunctionCommonOutput.PressureLossFriction,
                    APIParamJunctionCommonOutput.PressureLossGravity,
                    APIParamJunctionCommonOutput.DesignFactor,
                    APIParamJunctionCommonOutput.MassFlowNetAtJunctionAccumulated,
                    APIParamJunctionCommonOutput.VolFlowNetAtJunctionAccumulated,
                    APIParamJunctionCommonOutput.MassFlowThruJunctionAccumulated,
                    APIParamJunctionCommonOutput.VolFlowThruJunctionAccumulated,
                    APIParamJunctionCommonOutput.PressureAmbientInlet,
                    APIParamJunctionCommonOutput.PressureAmbientOutlet,
                    APIParamJunctionCommonOutput.EquivalentLength,
                   APIParamJunctionCommonOutput.LaminarAndNonnewtonianCorrectionStrength,
                   APIParamJunctionCommonOutput.SoundPowerLevel,
                   APIParamJunctionCommonOutput.ExpansibilityFactor
                Return GetType(Single)
            ' Five members give text: TypeOfJunction, PipesConnected, NameOfJunction,
            ' StatusOfJunction and LaminarAndNonnewtonianCorrectionState. Their ids (37, 39, 40,
            ' 41, 68) are scattered among the numeric ones, so the id alone does not tell whether
            ' a value is text or a number.
            Case APIParamJunctionCommonOutput.TypeOfJunction,
                    APIParamJunctionCommonOutput.PipesConnected,
                    APIParamJunctionCommonOutput.NameOfJunction,
                    APIParamJunctionCommonOutput.StatusOfJunction,
                    APIParamJunctionCommonOutput.LaminarAndNonnewtonianCorrectionState
                Return GetType(String)
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns the internal Integer id for a common junction output. Unlike the slurry ids, these
    ''' are not contiguous. They run 1 to 21, 27 to 32, 34 to 41, 43, 45 to 58 and 64 to 70, so no
    ''' id can be worked out from the enum member's position. Each member must be given its id
    ''' explicitly.
    ''' </summary>
    Friend Function APIParamJunctionCommonOutputEquivalentInternalId(ByVal junctionCommonOutputParameter As APIParamJunctionCommonOutput) As Integer
        Select Case junctionCommonOutputParameter
            ' The first 21 members, from PressureStaticInlet through EnthalpyLossStagnation, take
            ' ids 1 to 21 in order with no gaps.
            Case APIParamJunctionCommonOutput.PressureStaticInlet
                Return 1
            Case APIParamJunctionCommonOutput.PressureStaticOutlet
                Return 2
            Case APIParamJunctionCommonOutput.PressureStagnationInlet
                Return 3
            Case APIParamJunctionCommonOutput.PressureStagnationOutlet
                Return 4
            Case APIParamJunctionCommonOutput.PressureLossStaticTotal
                Return 5
            Case APIParamJunctionCommonOutput.PressureLossStagnationTotal
                Return 6
            Case APIParamJunctionCommonOutput.GradelineHydraulicInlet
                Return 7
            Case APIParamJunctionCommonOutput.GradelineHydraulicOutlet
                Return 8
            Case APIParamJunctionCommonOutput.GradelineEnergyInlet
                Return 9
            Case APIParamJunctionCommonOutput.GradelineEnergyOutlet
                Return 10
            Case APIParamJunctionCommonOutput.HeadLossAcrossJunction
                Return 11
            Case APIParamJunctionCommonOutput.TemperatureStaticInlet
                Return 12
            Case APIParamJunctionCommonOutput.TemperatureStaticOutlet
                Return 13
            Case APIParamJunctionCommonOutput.TemperatureStagnationInlet
                Return 14
            Case APIParamJunctionCommonOutput.TemperatureStagnationOutlet
                Return 15
            Case APIParamJunctionCommonOutput.TemperatureLossStagnation
                Return 16
            Case APIParamJunctionCommonOutput.EnthalpyStaticInlet
                Return 17
            Case APIParamJunctionCommonOutput.EnthalpyStaticOutlet
                Return 18
            Case APIParamJunctionCommonOutput.EnthalpyStagnationInlet
                Return 19
            Case APIParamJunctionCommonOutput.EnthalpyStagnationOutlet
                Return 20
            Case APIParamJunctionCommonOutput.EnthalpyLossStagnation
                Return 21
            ' The numbering jumps from 21 to 27 here, leaving 22 to 26 unused by any API member in
            ' this function.
            Case APIParamJunctionCommonOutput.MassFlowRateNetAtJunction
                Return 27
            Case APIParamJunctionCommonOutput.VolFlowRateNetAtJunction
                Return 28
            Case APIParamJunctionCommonOutput.MassFlowRateThroughJunction
                Return 29
            Case APIParamJunctionCommonOutput.VolFlowRateThroughJunction
                Return 30
            Case APIParamJunctionCommonOutput.CompositionMassFraction
                Return 31
            Case APIParamJunctionCommonOutput.CompositionMoleFraction
                Return 32
            ' SonicFlowArea takes 34, skipping 33 after CompositionMoleFraction at 32.
            Case APIParamJunctionCommonOutput.SonicFlowArea
                Return 34
            Case APIParamJunctionCommonOutput.HeatRateNetIntoSystem
                Return 35
            Case APIParamJunctionCommonOutput.ElevationInlet
                Return 36
            ' TypeOfJunction at 37 is the first String-typed member in the id sequence, placed
            ' between the Single outputs ElevationInlet at 36 and LossFactorK at 38.
            Case APIParamJunctionCommonOutput.TypeOfJunction
                Return 37
            Case APIParamJunctionCommonOutput.LossFactorK
                Return 38
            Case APIParamJunctionCommonOutput.PipesConnected
                Return 39
            Case APIParamJunctionCommonOutput.NameOfJunction
                Return 40
            Case APIParamJunctionCommonOutput.StatusOfJunction
                Return 41
            ' JctCostValueTotal takes 43, skipping 42 after StatusOfJunction at 41.
            ' PressureStaticRestriction then takes 45, skipping 44.
            Case APIParamJunctionCommonOutput.JctCostValueTotal
                Return 43
            Case APIParamJunctionCommonOutput.PressureStaticRestriction
                Return 45
            Case APIParamJunctionCommonOutput.TemperatureStaticRestriction
                Return 46
            Case APIParamJunctionCommonOutput.EnthalpyStaticRestriction
                Return 47
            Case APIParamJunctionCommonOutput.DensityStaticRestriction
                Return 48
            Case APIParamJunctionCommonOutput.VelocityAtRestriction
                Return 49
            Case APIParamJunctionCommonOutput.MachNumberAtRestriction
                Return 50
            Case APIParamJunctionCommonOutput.ElevationOutlet
                Return 51
            Case APIParamJunctionCommonOutput.PressureLossFriction
                Return 52
            Case APIParamJunctionCommonOutput.PressureLossGravity
                Return 53
            Case APIParamJunctionCommonOutput.DesignFactor
                Return 54
            ' The four accumulated flow members take 55 to 58 in order, the same order in which
            ' they appear in the type function.
            Case APIParamJunctionCommonOutput.MassFlowNetAtJunctionAccumulated
                Return 55
            Case APIParamJunctionCommonOutput.VolFlowNetAtJunctionAccumulated
                Return 56
            Case APIParamJunctionCommonOutput.MassFlowThruJunctionAccumulated
                Return 57
            Case APIParamJunctionCommonOutput.VolFlowThruJunctionAccumulated
                Return 58
            ' The numbering jumps again from 58 to 64, so ids 59 to 63 are not returned by any
            ' case.
            Case APIParamJunctionCommonOutput.PressureAmbientInlet
                Return 64
            Case APIParamJunctionCommonOutput.PressureAmbientOutlet
                Return 65
            Case APIParamJunctionCommonOutput.EquivalentLength
                Return 66
            Case APIParamJunctionCommonOutput.LaminarAndNonnewtonianCorrectionStrength
                Return 67
            ' The correction state is String-typed with id 68. Its numeric counterpart,
            ' LaminarAndNonnewtonianCorrectionStrength, holds 67 directly above it.
            Case APIParamJunctionCommonOutput.LaminarAndNonnewtonianCorrectionState
                Return 68
            Case APIParamJunctionCommonOutput.SoundPowerLevel
                Return 69
            ' ExpansibilityFactor holds 70, the highest junction-common id. A newly added member
            ' needs an id that no case here already returns.
            Case APIParamJunctionCommonOutput.ExpansibilityFactor
                Return 70
            ' Throws for any junction-common member left out of this list, including one that the
            ' type function already accepts.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region

#Region "AFTAPIParamJunctionHeatExchangerOutput"

    ''' <summary>
    ''' Returns the .NET type of one heat exchanger junction output. This file defines no id lookup
    ''' for this enum, so only the type mapping is here.
    ''' </summary>
    Friend Function APIParamJunctionHeatExchangerOutputType(ByVal Parameter As APIParamJunctionHeatExchangerOutput) As Type
        Select Case Parameter
            ' 22 numeric outputs, covering flows, pressure and head changes, temperatures,
            ' accumulated totals and heat transfer coefficients, are all Single.
            Case APIParamJunctionHeatExchangerOutput.VolumeFlow,
                APIParamJunctionHeatExchangerOutput.MassFlow,
                APIParamJunctionHeatExchangerOutput.DP,
                APIParamJunctionHeatExchangerOutput.DH,
                APIParamJunctionHeatExchangerOutput.DToLoss,
                APIParamJunctionHeatExchangerOutput.TOut,
                APIParamJunctionHeatExchangerOutput.HeatRateIn,
                APIParamJunctionHeatExchangerOutput.TubeVel,
                APIParamJunctionHeatExchangerOutput.SecondFluidOutTemp,
                APIParamJunctionHeatExchangerOutput.VolumeFlowAcc,
                APIParamJunctionHeatExchangerOutput.MassFlowAcc,
                APIParamJunctionHeatExchangerOutput.EnergyAcc,
                APIParamJunctionHeatExchangerOutput.TIn,
                APIParamJunctionHeatExchangerOutput.SecondFluidInTemp,
                APIParamJunctionHeatExchangerOutput.LMTD,
                APIParamJunctionHeatExchangerOutput.DPo,
                APIParamJunctionHeatExchangerOutput.DTLoss,
                APIParamJunctionHeatExchangerOutput.ToOut,
                APIParamJunctionHeatExchangerOutput.ToIn,
                APIParamJunctionHeatExchangerOutput.OverallU,
                APIParamJunctionHeatExchangerOutput.PrimaryConvectionCoeff,
                APIParamJunctionHeatExchangerOutput.SecondaryConvectionCoeff
                Return GetType(Single)
            ' Here Type is a member of APIParamJunctionHeatExchangerOutput, not System.Type. Its
            ' value is reported as String, just like Name.
            Case APIParamJunctionHeatExchangerOutput.Name,
                APIParamJunctionHeatExchangerOutput.Type
                Return GetType(String)
            ' ThermalLink is the only heat exchanger output typed as Integer.
            Case APIParamJunctionHeatExchangerOutput.ThermalLink
                Return GetType(Integer)
            ' Any heat exchanger member not listed in one of the three Case groups above throws
            ' here.
            Case Else
                Throw New System.NotImplementedException
        End Select
    End Function

#End Region

End Module
