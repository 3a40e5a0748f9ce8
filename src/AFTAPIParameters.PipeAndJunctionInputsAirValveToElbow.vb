' Maps each API-facing input parameter of pipes and of nine junction kinds (common, air valve,
' area change, assigned flow, assigned pressure, branch, check valve, control valve, elbow) to
' three facts: the .NET type its value is held in, the integer unit family used for it, and the
' internal parameter id it stands for. Each kind has four parallel functions (Type, UnitFamily,
' EquivalentInternalId, IsValidInAppContext) that switch on the same enum. A member added to one
' of these enums therefore needs a case in that kind's Type, UnitFamily and EquivalentInternalId
' functions, or those three throw ArgumentOutOfRangeException for it. No function holds state, so
' they can be called in any order and any number of times.
Option Strict On
Option Explicit On
Option Infer Off

Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Module AFTAPIParameters

    ''' <summary>
    ''' Chooses the value type by grouping members into three Case lists: 23 members are Single,
    ''' SpecialCond, OptLevel and NominalSizeInc are Integer, and Name, NominalSizeSet,
    ''' NominalTypeSet and Material are String. For example, Length gives Single, OptLevel gives
    ''' Integer and Material gives String. The same 30 members appear in the EquivalentInternalId
    ''' and UnitFamily tables below, so the three stay in step only while all of them are edited
    ''' together.
    ''' </summary>
    Friend Function APIParamPipeInputType(ByVal pipeInputParameter As APIParamPipeInput) As Type

        ' A comma list in a Case matches when the argument equals any listed member, and only the
        ' first matching Case runs, so a member placed in two lists would silently take the first
        ' list's type.
        Select Case pipeInputParameter
            Case APIParamPipeInput.Length, APIParamPipeInput.DesignFctAddLoss, APIParamPipeInput.DesignFctHT, APIParamPipeInput.DesignFct, APIParamPipeInput.ScaleFactor, APIParamPipeInput.InitialGuessFlowrate, APIParamPipeInput.ID, APIParamPipeInput.DuctHeight, APIParamPipeInput.DuctWidth, APIParamPipeInput.FlowArea, APIParamPipeInput.WetPerim, APIParamPipeInput.SpecifiedLoss, APIParamPipeInput.RoughnessVal, APIParamPipeInput.HeatFlux, APIParamPipeInput.HeatRate, APIParamPipeInput.AmbTemp, APIParamPipeInput.AmbVelo, APIParamPipeInput.SoilTemp, APIParamPipeInput.BuriedDepth, APIParamPipeInput.UserExtConvectionCoeff, APIParamPipeInput.UserIntConvectionCoeff, APIParamPipeInput.AnnularOD, APIParamPipeInput.AnnularID
                Return GetType(Single)
            Case APIParamPipeInput.SpecialCond, APIParamPipeInput.OptLevel, APIParamPipeInput.NominalSizeInc
                Return GetType(Integer)
            Case APIParamPipeInput.Name, APIParamPipeInput.NominalSizeSet, APIParamPipeInput.NominalTypeSet, APIParamPipeInput.Material
                Return GetType(String)
            ' Reached for any enum value not listed, including an arbitrary integer cast to the
            ' enum, which VB allows. The exception carries the argument's name, so the caller sees
            ' which parameter was out of range.
            Case Else
                Throw New ArgumentOutOfRangeException("pipeInputParameter")
        End Select

    End Function

    ''' <summary>
    ''' Returns a bare Integer, unlike the junction tables below, which return
    ''' ComponentData.ChangeParamsEnum members. The numbers do not follow the order of the cases.
    ''' Length, listed first, gives 10, while DesignFctAddLoss gives 1. The ids used are 1 to 8, 10
    ''' to 13, 15 to 20, 30 to 36 and 41 to 45, so 9, 14 and 21 to 29 never come out. A caller must
    ''' look an id up here and must not compute it from the enum's position.
    ''' </summary>
    Friend Function APIParamPipeInputEquivalentInternalId(ByVal pipeInputParameter As APIParamPipeInput) As Integer

        Select Case pipeInputParameter
            ' All 30 returned ids are different from each other, so a reverse lookup from id to
            ' parameter gives one member at most; adding a case with an id already in use would
            ' break that.
            Case APIParamPipeInput.Length
                Return 10
            Case APIParamPipeInput.DesignFctAddLoss
                Return 1
            Case APIParamPipeInput.DesignFctHT
                Return 2
            Case APIParamPipeInput.DesignFct
                Return 3
            Case APIParamPipeInput.SpecialCond
                Return 4
            Case APIParamPipeInput.OptLevel
                Return 5
            Case APIParamPipeInput.ScaleFactor
                Return 6
            Case APIParamPipeInput.Name
                Return 7
            Case APIParamPipeInput.InitialGuessFlowrate
                Return 8
            Case APIParamPipeInput.NominalSizeSet
                Return 11
            Case APIParamPipeInput.NominalSizeInc
                Return 12
            Case APIParamPipeInput.NominalTypeSet
                Return 13
            Case APIParamPipeInput.ID
                Return 15
            Case APIParamPipeInput.DuctHeight
                Return 16
            Case APIParamPipeInput.DuctWidth
                Return 17
            Case APIParamPipeInput.FlowArea
                Return 18
            Case APIParamPipeInput.WetPerim
                Return 19
            Case APIParamPipeInput.SpecifiedLoss
                Return 20
            Case APIParamPipeInput.RoughnessVal
                Return 30
            Case APIParamPipeInput.HeatFlux
                Return 31
            Case APIParamPipeInput.HeatRate
                Return 32
            Case APIParamPipeInput.AmbTemp
                Return 33
            Case APIParamPipeInput.AmbVelo
                Return 34
            Case APIParamPipeInput.SoilTemp
                Return 35
            Case APIParamPipeInput.BuriedDepth
                Return 36
            Case APIParamPipeInput.UserExtConvectionCoeff
                Return 41
            Case APIParamPipeInput.UserIntConvectionCoeff
                Return 42
            Case APIParamPipeInput.AnnularOD
                Return 43
            Case APIParamPipeInput.AnnularID
                Return 44
            Case APIParamPipeInput.Material
                Return 45
            Case Else
                Throw New ArgumentOutOfRangeException("pipeInputParameter")
        End Select

    End Function

    ''' <summary>
    ''' Most members return a named UNIT_ constant. ID, RoughnessVal, AnnularOD and AnnularID return
    ''' the literal 10, HeatFlux returns 14, HeatRate returns 25 and AmbVelo returns 3. These
    ''' literals stay fixed if a UNIT_ constant's value is ever changed. Every Integer and String
    ''' member returns UNIT_NONE, as do several Single members such as the design factors,
    ''' ScaleFactor, InitialGuessFlowrate, FlowArea, WetPerim and SpecifiedLoss.
    ''' </summary>
    Friend Function APIParamPipeInputUnitFamily(ByVal pipeInputParameter As APIParamPipeInput) As Integer

        Select Case pipeInputParameter
            Case APIParamPipeInput.Length
                Return UNIT_LENGTH
            Case APIParamPipeInput.DesignFctAddLoss
                Return UNIT_NONE
            Case APIParamPipeInput.DesignFctHT
                Return UNIT_NONE
            Case APIParamPipeInput.DesignFct
                Return UNIT_NONE
            Case APIParamPipeInput.SpecialCond
                Return UNIT_NONE
            Case APIParamPipeInput.OptLevel
                Return UNIT_NONE
            Case APIParamPipeInput.ScaleFactor
                Return UNIT_NONE
            Case APIParamPipeInput.Name
                Return UNIT_NONE
            Case APIParamPipeInput.InitialGuessFlowrate
                Return UNIT_NONE
            Case APIParamPipeInput.NominalSizeSet
                Return UNIT_NONE
            Case APIParamPipeInput.NominalSizeInc
                Return UNIT_NONE
            Case APIParamPipeInput.NominalTypeSet
                Return UNIT_NONE
            ' ID shares the literal 10 with RoughnessVal, AnnularOD and AnnularID, so these four
            ' always report the same family as each other. DuctHeight, DuctWidth and BuriedDepth
            ' use UNIT_LENGTH instead, which may or may not hold the same number.
            Case APIParamPipeInput.ID
                Return 10
            Case APIParamPipeInput.DuctHeight
                Return UNIT_LENGTH
            Case APIParamPipeInput.DuctWidth
                Return UNIT_LENGTH
            Case APIParamPipeInput.FlowArea
                Return UNIT_NONE
            Case APIParamPipeInput.WetPerim
                Return UNIT_NONE
            Case APIParamPipeInput.SpecifiedLoss
                Return UNIT_NONE
            Case APIParamPipeInput.RoughnessVal
                Return 10
            Case APIParamPipeInput.HeatFlux
                Return 14
            Case APIParamPipeInput.HeatRate
                Return 25
            Case APIParamPipeInput.AmbTemp
                ' AmbTemp and SoilTemp both use UNIT_TEMPERATURE_ABS, the same family that the
                ' junction tables below give to their temperature members.
                Return UNIT_TEMPERATURE_ABS
            Case APIParamPipeInput.AmbVelo
                Return 3
            Case APIParamPipeInput.SoilTemp
                Return UNIT_TEMPERATURE_ABS
            Case APIParamPipeInput.BuriedDepth
                Return UNIT_LENGTH
            Case APIParamPipeInput.UserExtConvectionCoeff
                ' The external and internal user convection coefficients share
                ' UNIT_ENERGY_PER_TIME_AREA_TEMP, so both are handled in one family.
                Return UNIT_ENERGY_PER_TIME_AREA_TEMP
            Case APIParamPipeInput.UserIntConvectionCoeff
                Return UNIT_ENERGY_PER_TIME_AREA_TEMP
            Case APIParamPipeInput.AnnularOD
                Return 10
            Case APIParamPipeInput.AnnularID
                Return 10
            Case APIParamPipeInput.Material
                Return UNIT_NONE
            Case Else
                Throw New ArgumentOutOfRangeException("pipeInputParameter")
        End Select

    End Function

    ''' <summary>
    ''' Returns True for every pipe parameter without looking at the argument, so a caller that
    ''' filters members through this check keeps all of them. Every junction IsValidInAppContext
    ''' below behaves the same way.
    ''' </summary>
    Friend Function APIParamPipeInputIsValidInAppContext(ByVal pipeInputParameter As APIParamPipeInput) As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Covers the eight common junction members. ElevIn and ElevOut use UNIT_LENGTH,
    ''' InitialGuessPressure uses UNIT_PRESSURE_GAUGE, and InitialGuessTemperature uses
    ''' UNIT_TEMPERATURE_ABS. DesignFct, SpecialCond, OptLevel and Name return UNIT_NONE.
    ''' </summary>
    Friend Function APIParamJunctionCommonInputUnitFamily(ByVal Parameter As APIParamJunctionCommonInput) As Integer

        Select Case Parameter
            Case APIParamJunctionCommonInput.ElevIn
                Return UNIT_LENGTH
            Case APIParamJunctionCommonInput.ElevOut
                Return UNIT_LENGTH
            Case APIParamJunctionCommonInput.DesignFct
                Return UNIT_NONE
            Case APIParamJunctionCommonInput.SpecialCond
                Return UNIT_NONE
            Case APIParamJunctionCommonInput.OptLevel
                Return UNIT_NONE
            Case APIParamJunctionCommonInput.Name
                Return UNIT_NONE
            Case APIParamJunctionCommonInput.InitialGuessPressure
                Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionCommonInput.InitialGuessTemperature
                Return UNIT_TEMPERATURE_ABS
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select

    End Function

    ''' <summary>
    ''' Five members are Single (the two elevations, DesignFct and the two initial guesses),
    ''' SpecialCond and OptLevel are Integer, and Name is String. This matches the types the pipe
    ''' table gives its own SpecialCond, OptLevel and Name members.
    ''' </summary>
    Friend Function APIParamJunctionCommonInputType(ByVal Parameter As APIParamJunctionCommonInput) As Type

        Select Case Parameter
            Case APIParamJunctionCommonInput.ElevIn
                Return GetType(Single)
            Case APIParamJunctionCommonInput.ElevOut
                Return GetType(Single)
            Case APIParamJunctionCommonInput.DesignFct
                Return GetType(Single)
            Case APIParamJunctionCommonInput.SpecialCond
                Return GetType(Integer)
            Case APIParamJunctionCommonInput.OptLevel
                Return GetType(Integer)
            Case APIParamJunctionCommonInput.Name
                Return GetType(String)
            Case APIParamJunctionCommonInput.InitialGuessPressure
                Return GetType(Single)
            Case APIParamJunctionCommonInput.InitialGuessTemperature
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select

    End Function

    ''' <summary>
    ''' Returns a typed ComponentData.ChangeParamsEnum member rather than a bare number, and each of
    ''' the eight members maps to a different enum member. Unlike the other junction tables, the
    ''' result names are not built from this enum's member names, so the pairing can only be read
    ''' from this table.
    ''' </summary>
    Friend Function APIParamJunctionCommonInputEquivalentInternalId(ByVal Parameter As APIParamJunctionCommonInput) As ComponentData.ChangeParamsEnum

        Select Case Parameter
            Case APIParamJunctionCommonInput.ElevIn
                Return ComponentData.ChangeParamsEnum.prmPipeDesignFctAddLoss
            Case APIParamJunctionCommonInput.ElevOut
                Return ComponentData.ChangeParamsEnum.prmPipeDesignFctHT
            Case APIParamJunctionCommonInput.DesignFct
                Return ComponentData.ChangeParamsEnum.prmPipeDesignFct
            Case APIParamJunctionCommonInput.SpecialCond
                Return ComponentData.ChangeParamsEnum.prmPipeSpecialCond
            Case APIParamJunctionCommonInput.OptLevel
                Return ComponentData.ChangeParamsEnum.prmPipeOptLevel
            Case APIParamJunctionCommonInput.Name
                Return ComponentData.ChangeParamsEnum.prmPipeName
            Case APIParamJunctionCommonInput.InitialGuessPressure
                Return ComponentData.ChangeParamsEnum.prmPipeInitialGuessFlowrate
            Case APIParamJunctionCommonInput.InitialGuessTemperature
                Return ComponentData.ChangeParamsEnum.prmJctCommInitialGuessTemperature
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select

    End Function

    Friend Function APIParamJunctionCommonInputIsValidInAppContext(ByVal Parameter As APIParamJunctionCommonInput) As Boolean

        Return True

    End Function

    ''' <summary>
    ''' InitialGasMass returns the literal 28. CrackPressure and Trigger return -2, the same literal
    ''' that assigned-flow FlowSet, both branch members and control-valve Setting return, so none of
    ''' these reports a named UNIT_ constant. A caller reading this table must handle -2 as a
    ''' possible result.
    ''' </summary>
    Friend Function APIParamJunctionAirValveInputUnitFamily(ByVal Parameter As APIParamJunctionAirValveInput) As Integer

        Select Case Parameter
            Case APIParamJunctionAirValveInput.Type
                Return UNIT_NONE
            Case APIParamJunctionAirValveInput.OrificeCdAInflow
                ' All three orifice CdA members share UNIT_AREA, which assigned pressure, area
                ' change, check valve and elbow also use for their CdA members.
                Return UNIT_AREA
            Case APIParamJunctionAirValveInput.OrificeCdAOutflow
                Return UNIT_AREA
            Case APIParamJunctionAirValveInput.OrificeCdAIntermediate
                Return UNIT_AREA
            Case APIParamJunctionAirValveInput.GasPressure
                Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionAirValveInput.GasTemperature
                Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionAirValveInput.InitialGasMass
                Return 28
            Case APIParamJunctionAirValveInput.CrackPressure
                Return -2
            Case APIParamJunctionAirValveInput.Trigger
                Return -2
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select

    End Function

    ''' <summary>
    ''' Type is the only Integer member; the other eight air valve members, from the three orifice
    ''' CdA values through Trigger, are Single.
    ''' </summary>
    Friend Function APIParamJunctionAirValveInputType(ByVal Parameter As APIParamJunctionAirValveInput) As Type

        Select Case Parameter
            Case APIParamJunctionAirValveInput.Type
                Return GetType(Integer)
            Case APIParamJunctionAirValveInput.OrificeCdAInflow, APIParamJunctionAirValveInput.OrificeCdAOutflow, APIParamJunctionAirValveInput.OrificeCdAIntermediate, APIParamJunctionAirValveInput.GasPressure, APIParamJunctionAirValveInput.GasTemperature, APIParamJunctionAirValveInput.InitialGasMass, APIParamJunctionAirValveInput.CrackPressure, APIParamJunctionAirValveInput.Trigger
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select

    End Function

    ''' <summary>
    ''' Maps one-to-one onto the prmJctAirValve members whose names carry the same suffix. A renamed
    ''' or added API member needs its matching ChangeParamsEnum member to be paired here.
    ''' </summary>
    Friend Function APIParamJunctionAirValveInputEquivalentInternalId(ByVal Parameter As APIParamJunctionAirValveInput) As ComponentData.ChangeParamsEnum

        Select Case Parameter
            Case APIParamJunctionAirValveInput.Type
                Return ComponentData.ChangeParamsEnum.prmJctAirValveType
            Case APIParamJunctionAirValveInput.OrificeCdAInflow
                Return ComponentData.ChangeParamsEnum.prmJctAirValveOrificeCdAInflow
            Case APIParamJunctionAirValveInput.OrificeCdAOutflow
                Return ComponentData.ChangeParamsEnum.prmJctAirValveOrificeCdAOutflow
            Case APIParamJunctionAirValveInput.OrificeCdAIntermediate
                Return ComponentData.ChangeParamsEnum.prmJctAirValveOrificeCdAIntermediate
            Case APIParamJunctionAirValveInput.GasPressure
                Return ComponentData.ChangeParamsEnum.prmJctAirValveGasPressure
            Case APIParamJunctionAirValveInput.GasTemperature
                Return ComponentData.ChangeParamsEnum.prmJctAirValveGasTemperature
            Case APIParamJunctionAirValveInput.InitialGasMass
                Return ComponentData.ChangeParamsEnum.prmJctAirValveInitialGasMass
            Case APIParamJunctionAirValveInput.CrackPressure
                Return ComponentData.ChangeParamsEnum.prmJctAirValveCrackPressure
            Case APIParamJunctionAirValveInput.Trigger
                Return ComponentData.ChangeParamsEnum.prmJctAirValveTrigger
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select

    End Function

    Friend Function APIParamJunctionAirValveInputIsValidInAppContext(ByVal Parameter As APIParamJunctionAirValveInput) As Boolean

        Return True

    End Function

    ''' <summary>
    ''' Has two members: LossValue returns UNIT_NONE and CdA returns UNIT_AREA. The elbow table at
    ''' the end uses the same split, so changes to one are likely needed in both.
    ''' </summary>
    Friend Function APIParamJunctionAreaChangeInputUnitFamily(ByVal Parameter As APIParamJunctionAreaChangeInput) As Integer
        Select Case Parameter
            Case APIParamJunctionAreaChangeInput.LossValue
                Return UNIT_NONE
            Case APIParamJunctionAreaChangeInput.CdA
                Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Both members are Single, so a single Case list serves them.
    ''' </summary>
    Friend Function APIParamJunctionAreaChangeInputType(ByVal Parameter As APIParamJunctionAreaChangeInput) As Type
        Select Case Parameter
            Case APIParamJunctionAreaChangeInput.LossValue, APIParamJunctionAreaChangeInput.CdA
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Maps LossValue and CdA onto the prmJctAChange members with the same suffixes.
    ''' </summary>
    Friend Function APIParamJunctionAreaChangeInputEquivalentInternalId(ByVal Parameter As APIParamJunctionAreaChangeInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionAreaChangeInput.LossValue
                Return ComponentData.ChangeParamsEnum.prmJctAChangeLossValue
            Case APIParamJunctionAreaChangeInput.CdA
                Return ComponentData.ChangeParamsEnum.prmJctAChangeCdA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Returns True for both area change members regardless of the argument.
    ''' </summary>
    Friend Function APIParamJunctionAreaChangeInputIsValidInAppContext(ByVal Parameter As APIParamJunctionAreaChangeInput) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' FlowSet returns the literal -2, while FlowTemperature returns UNIT_TEMPERATURE_ABS.
    ''' </summary>
    Friend Function APIParamJunctionAssignedFlowInputUnitFamily(ByVal Parameter As APIParamJunctionAssignedFlowInput) As Integer
        Select Case Parameter
            Case APIParamJunctionAssignedFlowInput.FlowSet
                Return -2
            Case APIParamJunctionAssignedFlowInput.FlowTemperature
                Return UNIT_TEMPERATURE_ABS
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Both assigned flow members are Single.
    ''' </summary>
    Friend Function APIParamJunctionAssignedFlowInputType(ByVal Parameter As APIParamJunctionAssignedFlowInput) As Type
        Select Case Parameter
            Case APIParamJunctionAssignedFlowInput.FlowSet, APIParamJunctionAssignedFlowInput.FlowTemperature
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Maps FlowSet and FlowTemperature onto the prmJctFlowKnown members.
    ''' </summary>
    Friend Function APIParamJunctionAssignedFlowInputEquivalentInternalId(ByVal Parameter As APIParamJunctionAssignedFlowInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionAssignedFlowInput.FlowSet
                Return ComponentData.ChangeParamsEnum.prmJctFlowKnownFlowSet
            Case APIParamJunctionAssignedFlowInput.FlowTemperature
                Return ComponentData.ChangeParamsEnum.prmJctFlowKnownFlowTemp
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Returns True for either assigned flow member.
    ''' </summary>
    Friend Function APIParamJunctionAssignedFlowInputIsValidInAppContext(ByVal Parameter As APIParamJunctionAssignedFlowInput) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Has three members in three families: PressureSet uses UNIT_PRESSURE_GAUGE, Temperature uses
    ''' UNIT_TEMPERATURE_ABS and CdA uses UNIT_AREA.
    ''' </summary>
    Friend Function APIParamJunctionAssignedPressureInputUnitFamily(ByVal Parameter As APIParamJunctionAssignedPressureInput) As Integer
        Select Case Parameter
            Case APIParamJunctionAssignedPressureInput.PressureSet
                Return UNIT_PRESSURE_GAUGE
            Case APIParamJunctionAssignedPressureInput.Temperature
                Return UNIT_TEMPERATURE_ABS
            Case APIParamJunctionAssignedPressureInput.CdA
                Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' All three assigned pressure members are Single.
    ''' </summary>
    Friend Function APIParamJunctionAssignedPressureInputType(ByVal Parameter As APIParamJunctionAssignedPressureInput) As Type
        Select Case Parameter
            Case APIParamJunctionAssignedPressureInput.PressureSet, APIParamJunctionAssignedPressureInput.Temperature, APIParamJunctionAssignedPressureInput.CdA
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Maps the three members onto the prmJctPresKnown members. The temperature member's result
    ''' ends in Temp, not Temperature.
    ''' </summary>
    Friend Function APIParamJunctionAssignedPressureInputEquivalentInternalId(ByVal Parameter As APIParamJunctionAssignedPressureInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionAssignedPressureInput.PressureSet
                Return ComponentData.ChangeParamsEnum.prmJctPresKnownPressureSet
            Case APIParamJunctionAssignedPressureInput.Temperature
                Return ComponentData.ChangeParamsEnum.prmJctPresKnownTemp
            Case APIParamJunctionAssignedPressureInput.CdA
                Return ComponentData.ChangeParamsEnum.prmJctPresKnownCdA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Returns True for every assigned pressure member.
    ''' </summary>
    Friend Function APIParamJunctionAssignedPressureInputIsValidInAppContext(ByVal Parameter As APIParamJunctionAssignedPressureInput) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Both ImposedFlow and ImposedTemperature return the literal -2, so neither reports a named
    ''' UNIT_ constant. This differs from assigned flow's FlowTemperature, which returns
    ''' UNIT_TEMPERATURE_ABS.
    ''' </summary>
    Friend Function APIParamJunctionBranchInputUnitFamily(ByVal Parameter As APIParamJunctionBranchInput) As Integer
        Select Case Parameter
            Case APIParamJunctionBranchInput.ImposedFlow
                Return -2
            Case APIParamJunctionBranchInput.ImposedTemperature
                Return -2
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Both branch members are Single.
    ''' </summary>
    Friend Function APIParamJunctionBranchInputType(ByVal Parameter As APIParamJunctionBranchInput) As Type
        Select Case Parameter
            Case APIParamJunctionBranchInput.ImposedFlow, APIParamJunctionBranchInput.ImposedTemperature
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Maps the two imposed values onto the prmJctBranchImposed members; the temperature result
    ''' ends in Temp.
    ''' </summary>
    Friend Function APIParamJunctionBranchInputEquivalentInternalId(ByVal Parameter As APIParamJunctionBranchInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionBranchInput.ImposedFlow
                Return ComponentData.ChangeParamsEnum.prmJctBranchImposedFlow
            Case APIParamJunctionBranchInput.ImposedTemperature
                Return ComponentData.ChangeParamsEnum.prmJctBranchImposedTemp
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Returns True for both branch members.
    ''' </summary>
    Friend Function APIParamJunctionBranchInputIsValidInAppContext(ByVal Parameter As APIParamJunctionBranchInput) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Has fifteen members. Besides the named constants it returns several literals: FBSpringConst
    ''' gives 42, FBSwingInertia gives 32, FBSwingSpringTorque gives 33, and both FBTransSpringForce
    ''' and FBWeight give 36. EstVelDecelerationInterval gives 24, and both
    ''' CustomVelForwardCloseVelocity and EstVelMinVelocityToOpen give 3. Members that share a
    ''' literal always report the same family. The literal 3 is also what the pipe AmbVelo member
    ''' returns.
    ''' </summary>
    Friend Function APIParamJunctionCheckValveInputUnitFamily(ByVal Parameter As APIParamJunctionCheckValveInput) As Integer
        Select Case Parameter
            Case APIParamJunctionCheckValveInput.LossValue
                Return UNIT_NONE
            Case APIParamJunctionCheckValveInput.FBArea
                Return UNIT_AREA
            Case APIParamJunctionCheckValveInput.FBSpringConst
                Return 42
            Case APIParamJunctionCheckValveInput.FBSwingDistanceToCG
                Return UNIT_LENGTH
            Case APIParamJunctionCheckValveInput.FBSwingInertia
                Return 32
            Case APIParamJunctionCheckValveInput.FBSwingSpringTorque
                Return 33
            Case APIParamJunctionCheckValveInput.FBTransMaxLength
                Return UNIT_LENGTH
            Case APIParamJunctionCheckValveInput.FBTransSpringForce
                Return 36
            Case APIParamJunctionCheckValveInput.FBWeight
                Return 36
            Case APIParamJunctionCheckValveInput.EstVelDecelerationInterval
                Return 24
            Case APIParamJunctionCheckValveInput.CustomVelForwardCloseVelocity
                Return 3
            Case APIParamJunctionCheckValveInput.EstVelMinVelocityToOpen
                Return 3
            Case APIParamJunctionCheckValveInput.CustomVelPressureToOpen
                Return UNIT_PRESSURE_GAUGE
            ' Xt and LossValue return UNIT_NONE, the same as the control valve's Xt and
            ' FullOpenLoss.
            Case APIParamJunctionCheckValveInput.Xt
                Return UNIT_NONE
            Case APIParamJunctionCheckValveInput.CdA
                Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' All fifteen check valve members are Single, so one Case list covers them. It must be
    ''' extended whenever the enum grows, or the new member throws here even though the other tables
    ''' accept it.
    ''' </summary>
    Friend Function APIParamJunctionCheckValveInputType(ByVal Parameter As APIParamJunctionCheckValveInput) As Type
        Select Case Parameter
            Case APIParamJunctionCheckValveInput.LossValue, APIParamJunctionCheckValveInput.FBArea, APIParamJunctionCheckValveInput.FBSpringConst, APIParamJunctionCheckValveInput.FBSwingDistanceToCG, APIParamJunctionCheckValveInput.FBSwingInertia, APIParamJunctionCheckValveInput.FBSwingSpringTorque, APIParamJunctionCheckValveInput.FBTransMaxLength, APIParamJunctionCheckValveInput.FBTransSpringForce, APIParamJunctionCheckValveInput.FBWeight, APIParamJunctionCheckValveInput.EstVelDecelerationInterval, APIParamJunctionCheckValveInput.CustomVelForwardCloseVelocity, APIParamJunctionCheckValveInput.EstVelMinVelocityToOpen, APIParamJunctionCheckValveInput.CustomVelPressureToOpen, APIParamJunctionCheckValveInput.Xt, APIParamJunctionCheckValveInput.CdA
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Maps each of the fifteen members onto the prmJctCheckVlv member with the same suffix,
    ''' one-to-one.
    ''' </summary>
    Friend Function APIParamJunctionCheckValveInputEquivalentInternalId(ByVal Parameter As APIParamJunctionCheckValveInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionCheckValveInput.LossValue
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvLossValue
            Case APIParamJunctionCheckValveInput.FBArea
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBArea
            Case APIParamJunctionCheckValveInput.FBSpringConst
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBSpringConst
            Case APIParamJunctionCheckValveInput.FBSwingDistanceToCG
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBSwingDistanceToCG
            Case APIParamJunctionCheckValveInput.FBSwingInertia
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBSwingInertia
            Case APIParamJunctionCheckValveInput.FBSwingSpringTorque
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBSwingSpringTorque
            Case APIParamJunctionCheckValveInput.FBTransMaxLength
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBTransMaxLength
            Case APIParamJunctionCheckValveInput.FBTransSpringForce
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBTransSpringForce
            Case APIParamJunctionCheckValveInput.FBWeight
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvFBWeight
            Case APIParamJunctionCheckValveInput.EstVelDecelerationInterval
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvEstVelDecelerationInterval
            Case APIParamJunctionCheckValveInput.CustomVelForwardCloseVelocity
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvCustomVelForwardCloseVelocity
            Case APIParamJunctionCheckValveInput.EstVelMinVelocityToOpen
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvEstVelMinVelocityToOpen
            Case APIParamJunctionCheckValveInput.CustomVelPressureToOpen
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvCustomVelPressureToOpen
            Case APIParamJunctionCheckValveInput.Xt
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvXt
            Case APIParamJunctionCheckValveInput.CdA
                Return ComponentData.ChangeParamsEnum.prmJctCheckVlvCdA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Returns True for every check valve member.
    ''' </summary>
    Friend Function APIParamJunctionCheckValveInputIsValidInAppContext(ByVal Parameter As APIParamJunctionCheckValveInput) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Setting returns the literal -2, and FullOpenLoss and Xt return UNIT_NONE.
    ''' </summary>
    Friend Function APIParamJunctionControlValveInputUnitFamily(ByVal Parameter As APIParamJunctionControlValveInput) As Integer
        Select Case Parameter
            Case APIParamJunctionControlValveInput.Setting
                Return -2
            Case APIParamJunctionControlValveInput.FullOpenLoss
                Return UNIT_NONE
            Case APIParamJunctionControlValveInput.Xt
                Return UNIT_NONE
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' All three control valve members are Single.
    ''' </summary>
    Friend Function APIParamJunctionControlValveInputType(ByVal Parameter As APIParamJunctionControlValveInput) As Type
        Select Case Parameter
            Case APIParamJunctionControlValveInput.Setting, APIParamJunctionControlValveInput.FullOpenLoss, APIParamJunctionControlValveInput.Xt
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Maps Setting, FullOpenLoss and Xt onto the prmJctCtrlValve members with the same suffixes.
    ''' </summary>
    Friend Function APIParamJunctionControlValveInputEquivalentInternalId(ByVal Parameter As APIParamJunctionControlValveInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionControlValveInput.Setting
                Return ComponentData.ChangeParamsEnum.prmJctCtrlValveSetting
            Case APIParamJunctionControlValveInput.FullOpenLoss
                Return ComponentData.ChangeParamsEnum.prmJctCtrlValveFullOpenLoss
            Case APIParamJunctionControlValveInput.Xt
                Return ComponentData.ChangeParamsEnum.prmJctCtrlValveXt
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function
    ''' <summary>
    ''' Returns True for every control valve member.
    ''' </summary>
    Friend Function APIParamJunctionControlValveInputIsValidInAppContext(ByVal Parameter As APIParamJunctionControlValveInput) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Uses the same split as the area change table: LossValue returns UNIT_NONE and CdA returns
    ''' UNIT_AREA.
    ''' </summary>
    Friend Function APIParamJunctionElbowInputUnitFamily(ByVal Parameter As APIParamJunctionElbowInput) As Integer
        Select Case Parameter
            Case APIParamJunctionElbowInput.LossValue
                Return UNIT_NONE
            Case APIParamJunctionElbowInput.CdA
                Return UNIT_AREA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Both elbow members are Single.
    ''' </summary>
    Friend Function APIParamJunctionElbowInputType(ByVal Parameter As APIParamJunctionElbowInput) As Type
        Select Case Parameter
            Case APIParamJunctionElbowInput.LossValue, APIParamJunctionElbowInput.CdA
                Return GetType(Single)
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Maps LossValue and CdA onto the prmJctElbow members with the same suffixes.
    ''' </summary>
    Friend Function APIParamJunctionElbowInputEquivalentInternalId(ByVal Parameter As APIParamJunctionElbowInput) As ComponentData.ChangeParamsEnum
        Select Case Parameter
            Case APIParamJunctionElbowInput.LossValue
                Return ComponentData.ChangeParamsEnum.prmJctElbowLossValue
            Case APIParamJunctionElbowInput.CdA
                Return ComponentData.ChangeParamsEnum.prmJctElbowCdA
            Case Else
                Throw New ArgumentOutOfRangeException("Parameter")
        End Select
    End Function

    ''' <summary>
    ''' Returns True for both elbow members, so no elbow parameter is ever excluded by this check.
    ''' </summary>
    Friend Function APIParamJunctionElbowInputIsValidInAppContext(ByVal Parameter As APIParamJunctionElbowInput) As Boolean
        Return True
    End Function

End Module
