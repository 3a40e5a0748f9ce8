' Classifies each APIParamObj kind as analysis, junction or pipe, reports which objects carry
' parameters for specific junction types and which types those are, and routes one input value to
' the matching setter on the supplied AFTAPI service. The three classification functions are
' separate lookups over the same enum values, each throwing NotImplementedException for a value it
' does not list, so a new kind must be added to every Select that should accept it. APISimpleSet
' runs its output, transient and analysis guards before any service call. No state is shared;
' every function works only from its arguments.
Partial Public Module AFTAPIParameters

#Region "Helper methods"

    '!!!!!!!!!!!!
    ' The following is provisional logic to determine some things about a parameter based on its object type... not sure long term if we need this
    '!!!!!!!!!!!!

    ''' <summary>
    ''' This method determines an object category based on object type. (NOT sure long term if I need this)
    ''' </summary>
    Friend Function APIParamGetObjCategory(paramObj As APIParamObj) _
            As APIParamObjCategory
        ' Any value not listed, including enum members added later, reaches Case Else and throws
        ' rather than getting a default category.
        Select Case paramObj
            Case APIParamObj.FluidProperties, APIParamObj.GlobalResults,
             APIParamObj.ImpulseSectioning
                Return APIParamObjCategory.Analysis
            ' TransientEventDataPoint is grouped with the junctions here, which is why
            ' APISimpleSet must reject it with its own check before it tests the category.
            Case APIParamObj.JunctionCommonOutput, APIParamObj.JunctionCommonInput,
             APIParamObj.JunctionAirValveInput, APIParamObj.JunctionAreaChangeInput,
             APIParamObj.JunctionAssignedFlowInput, APIParamObj.JunctionAssignedPressureInput,
             APIParamObj.JunctionBranchInput, APIParamObj.JunctionCheckValveInput,
             APIParamObj.JunctionControlValveInput, APIParamObj.JunctionElbowInput,
             APIParamObj.JunctionGasAccumulatorInput, APIParamObj.JunctionGeneralComponentInput,
             APIParamObj.JunctionHeatExchangerInput, APIParamObj.JunctionHeatExchangerOutput,
             APIParamObj.JunctionLiquidAccumulatorInput, APIParamObj.JunctionOrificeInput,
             APIParamObj.JunctionPumpInput, APIParamObj.JunctionPumpOutput,
             APIParamObj.JunctionReliefValveInput, APIParamObj.JunctionScreenInput,
             APIParamObj.JunctionSprayInput, APIParamObj.JunctionSurgeTankInput,
             APIParamObj.JunctionTankInput, APIParamObj.JunctionTankOutput,
             APIParamObj.JunctionThreeWayValveInput, APIParamObj.JunctionValveInput,
             APIParamObj.JunctionVenturiInput, APIParamObj.JunctionWeirInput,
             APIParamObj.JunctionValveOutput, APIParamObj.TransientEventDataPoint
                Return APIParamObjCategory.Junction
            ' Output kinds sit alongside PipeInput, so a Pipe category says nothing about whether
            ' the object can be set.
            Case APIParamObj.PipeInput,
             APIParamObj.PipeOutput, APIParamObj.PipeSlurryOutput,
             APIParamObj.PipeForcesOutput, APIParamObj.PipeTransientOutput, APIParamObj.PipeHeatTransferOutput
                Return APIParamObjCategory.Pipe
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Returns True only for objects whose parameters belong to particular junction types; common
    ''' junction, pipe, analysis and transient objects return False. The True set matches the
    ''' objects for which APIParamObjInternalJunctionTypes returns a list, and the False set those
    ''' for which it returns Nothing, so the two functions should be changed together.
    ''' </summary>
    Friend Function APIParamObjIsInternallyTypedJunction(paramObj As APIParamObj) _
            As Boolean
        Select Case paramObj
            ' These kinds apply to every junction, to pipes or to the whole analysis, so no single
            ' junction type owns them.
            Case APIParamObj.FluidProperties, APIParamObj.GlobalResults,
             APIParamObj.ImpulseSectioning,
             APIParamObj.JunctionCommonOutput, APIParamObj.JunctionCommonInput,
             APIParamObj.TransientEventDataPoint, APIParamObj.PipeInput,
             APIParamObj.PipeOutput, APIParamObj.PipeSlurryOutput,
             APIParamObj.PipeForcesOutput, APIParamObj.PipeTransientOutput, APIParamObj.PipeHeatTransferOutput
                Return False

            Case APIParamObj.JunctionAirValveInput, APIParamObj.JunctionAreaChangeInput,
             APIParamObj.JunctionAssignedFlowInput, APIParamObj.JunctionAssignedPressureInput,
             APIParamObj.JunctionBranchInput, APIParamObj.JunctionCheckValveInput,
             APIParamObj.JunctionControlValveInput, APIParamObj.JunctionElbowInput,
             APIParamObj.JunctionGasAccumulatorInput, APIParamObj.JunctionGeneralComponentInput,
             APIParamObj.JunctionHeatExchangerInput, APIParamObj.JunctionHeatExchangerOutput,
             APIParamObj.JunctionLiquidAccumulatorInput, APIParamObj.JunctionOrificeInput,
             APIParamObj.JunctionPumpInput, APIParamObj.JunctionPumpOutput,
             APIParamObj.JunctionReliefValveInput, APIParamObj.JunctionScreenInput,
             APIParamObj.JunctionSprayInput, APIParamObj.JunctionSurgeTankInput,
             APIParamObj.JunctionTankInput, APIParamObj.JunctionTankOutput, APIParamObj.JunctionThreeWayValveInput,
             APIParamObj.JunctionValveInput, APIParamObj.JunctionVenturiInput,
             APIParamObj.JunctionWeirInput,
             APIParamObj.JunctionValveOutput, APIParamObj.JunctionThreeWayValveInput, APIParamObj.JunctionValveInput
                Return True

            ' Unlisted kinds throw here instead of being treated as untyped.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

    ''' <summary>
    ''' Gives the junction types an object's parameters apply to: Nothing for objects that are not
    ''' type-specific, otherwise a list built new on each call. Callers must check for Nothing
    ''' before enumerating the result.
    ''' </summary>
    Friend Function APIParamObjInternalJunctionTypes(paramObj As APIParamObj) _
            As List(Of JunctionTypeEnum)
        Select Case paramObj
            Case APIParamObj.FluidProperties, APIParamObj.GlobalResults,
             APIParamObj.ImpulseSectioning, APIParamObj.JunctionCommonOutput, APIParamObj.JunctionCommonInput,
             APIParamObj.TransientEventDataPoint, APIParamObj.PipeInput, APIParamObj.PipeOutput, APIParamObj.PipeSlurryOutput,
             APIParamObj.PipeForcesOutput, APIParamObj.PipeTransientOutput, APIParamObj.PipeHeatTransferOutput
                ' Nothing rather than an empty list marks "not type-specific", so a caller that
                ' enumerates without checking will fail on these kinds.
                Return Nothing

            Case APIParamObj.JunctionAirValveInput
                Return {JunctionTypeEnum.AIR_VALVE}.ToList
            Case APIParamObj.JunctionAreaChangeInput
                Return {JunctionTypeEnum.AREA_CHANGE}.ToList
            Case APIParamObj.JunctionAssignedFlowInput
                Return {JunctionTypeEnum.FLOW_KNOWN}.ToList
            Case APIParamObj.JunctionAssignedPressureInput
                Return {JunctionTypeEnum.PRESSURE_KNOWN}.ToList
            Case APIParamObj.JunctionBranchInput
                Return {JunctionTypeEnum.BRANCH}.ToList
            Case APIParamObj.JunctionCheckValveInput
                Return {JunctionTypeEnum.CHECK_VALVE}.ToList
            Case APIParamObj.JunctionControlValveInput
                Return {JunctionTypeEnum.CONTROL_VALVE}.ToList
            Case APIParamObj.JunctionElbowInput
                Return {JunctionTypeEnum.ELBOW}.ToList
            Case APIParamObj.JunctionGasAccumulatorInput
                Return {JunctionTypeEnum.GAS_ACCUMULATOR}.ToList
            Case APIParamObj.JunctionGeneralComponentInput
                Return {JunctionTypeEnum.GENCOMP}.ToList
            ' Input and output kinds of the same component share one junction type; the pump and
            ' tank pairs below follow the same rule.
            Case APIParamObj.JunctionHeatExchangerInput, APIParamObj.JunctionHeatExchangerOutput
                Return {JunctionTypeEnum.HEAT_EXCH}.ToList
            Case APIParamObj.JunctionLiquidAccumulatorInput
                Return {JunctionTypeEnum.LIQUID_ACCUMULATOR}.ToList
            Case APIParamObj.JunctionOrificeInput
                Return {JunctionTypeEnum.ORIFICE}.ToList
            Case APIParamObj.JunctionPumpInput, APIParamObj.JunctionPumpOutput
                Return {JunctionTypeEnum.PUMP}.ToList
            Case APIParamObj.JunctionReliefValveInput
                Return {JunctionTypeEnum.RELIEF_VALVE}.ToList
            Case APIParamObj.JunctionScreenInput
                Return {JunctionTypeEnum.SCREEN_LOSS}.ToList
            Case APIParamObj.JunctionSprayInput
                Return {JunctionTypeEnum.SPRAY}.ToList
            Case APIParamObj.JunctionSurgeTankInput
                Return {JunctionTypeEnum.SURGE_TANK}.ToList
            Case APIParamObj.JunctionTankInput, APIParamObj.JunctionTankOutput
                Return {JunctionTypeEnum.TANK}.ToList
            Case APIParamObj.JunctionThreeWayValveInput
                Return {JunctionTypeEnum.THREE_WAY_VALVE}.ToList
            Case APIParamObj.JunctionValveInput
                Return {JunctionTypeEnum.VALVE}.ToList
            Case APIParamObj.JunctionValveOutput
                ' Valve output is the only entry with more than one type: it yields five elements,
                ' so a caller testing membership matches a control, relief, check or three-way
                ' valve junction as well as a plain valve.
                Return {JunctionTypeEnum.VALVE, JunctionTypeEnum.CONTROL_VALVE, JunctionTypeEnum.RELIEF_VALVE, JunctionTypeEnum.CHECK_VALVE, JunctionTypeEnum.THREE_WAY_VALVE}.ToList
            Case APIParamObj.JunctionVenturiInput
                Return {JunctionTypeEnum.VENTURI}.ToList
            Case APIParamObj.JunctionWeirInput
                Return {JunctionTypeEnum.WEIR}.ToList
            ' Same rule as the other lookups: an unknown kind throws instead of returning Nothing.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function


    ''' <summary>
    ''' This method can be used to set a single value on an input object by its integer parameter id.
    ''' This code handles the vast majority of cases.
    ''' </summary>
    Friend Function APISimpleSet(paramObj As APIParamObj, objectId As Int32, paramId As Int32, value As String, optionalUnits As String, service As AFTAPI.IAFTAPI) _
    As APISimpleSetResult
        ' Outputs are rejected first, so an output kind gets InvalidOperationException here rather
        ' than NotImplementedException from a later step.
        If APIParamObjIsOutput(paramObj) Then
            Throw New InvalidOperationException("Cannot set on outputs")
        End If
        ' This check must come before the category test: APIParamGetObjCategory puts
        ' TransientEventDataPoint in Junction, so without it the call would pass that test, fall
        ' through the Select to Case Else and throw NotImplementedException instead of this
        ' message.
        If paramObj = APIParamObj.TransientEventDataPoint Then
            Throw New InvalidOperationException("Transient data table point set requires special routine")
        End If
        ' FluidProperties, GlobalResults and ImpulseSectioning are refused here. A kind unknown to
        ' APIParamGetObjCategory throws NotImplementedException from that call before any setter
        ' runs.
        If APIParamGetObjCategory(paramObj) = APIParamObjCategory.Analysis Then
            Throw New InvalidOperationException("Analysis type requires global set")
        End If

        ' Each remaining input kind maps to its own service setter taking the same four arguments,
        ' and the setter's return value is passed straight to the APISimpleSetResult constructor.
        Select Case paramObj
            Case APIParamObj.PipeInput
                ' objectId and paramId are forwarded as given; their meaning and validity are left
                ' to the service setter.
                Return New APISimpleSetResult(service.AFTAPISetPipeValue(objectId, paramId, value, optionalUnits))

            ' Common junction parameters go through one setter whatever the junction's type,
            ' unlike the type-specific branches below.
            Case APIParamObj.JunctionCommonInput
                Return New APISimpleSetResult(service.AFTAPISetJunctionCommonValue(objectId, paramId, value, optionalUnits))

            ' For example, APISimpleSet(JunctionValveInput, 5, paramId, "10", units, svc), if
            ' APIParamObjIsOutput returns False for it, passes the transient test, gets category
            ' Junction rather than Analysis, and lands on the JunctionValveInput branch, calling
            ' svc.AFTAPISetValveValue(5, paramId, "10", units).
            Case APIParamObj.JunctionAirValveInput
                Return New APISimpleSetResult(service.AFTAPISetAirValveValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionAreaChangeInput
                Return New APISimpleSetResult(service.AFTAPISetAreaChangeValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionAssignedFlowInput
                Return New APISimpleSetResult(service.AFTAPISetAssignedFlowValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionAssignedPressureInput
                Return New APISimpleSetResult(service.AFTAPISetAssignedPressureValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionBranchInput
                Return New APISimpleSetResult(service.AFTAPISetBranchValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionCheckValveInput
                Return New APISimpleSetResult(service.AFTAPISetCheckValveValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionControlValveInput
                Return New APISimpleSetResult(service.AFTAPISetControlValveValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionElbowInput
                Return New APISimpleSetResult(service.AFTAPISetElbowValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionGasAccumulatorInput
                Return New APISimpleSetResult(service.AFTAPISetGasAccumulatorValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionGeneralComponentInput
                Return New APISimpleSetResult(service.AFTAPISetGeneralComponentValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionHeatExchangerInput
                ' Only the input kind of the heat exchanger has a setter; its output kind shares
                ' the junction type but is not dispatched here.
                Return New APISimpleSetResult(service.AFTAPISetHeatExchangerValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionLiquidAccumulatorInput
                Return New APISimpleSetResult(service.AFTAPISetLiquidAccumulatorValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionOrificeInput
                Return New APISimpleSetResult(service.AFTAPISetOrificeValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionPumpInput
                ' Pump and tank likewise dispatch only their input kinds.
                Return New APISimpleSetResult(service.AFTAPISetPumpValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionReliefValveInput
                Return New APISimpleSetResult(service.AFTAPISetReliefValveValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionScreenInput
                Return New APISimpleSetResult(service.AFTAPISetScreenValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionSprayInput
                Return New APISimpleSetResult(service.AFTAPISetSprayValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionSurgeTankInput
                Return New APISimpleSetResult(service.AFTAPISetSurgeTankValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionTankInput
                Return New APISimpleSetResult(service.AFTAPISetTankValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionThreeWayValveInput
                Return New APISimpleSetResult(service.AFTAPISetThreeWayValveValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionValveInput
                Return New APISimpleSetResult(service.AFTAPISetValveValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionVenturiInput
                Return New APISimpleSetResult(service.AFTAPISetVenturiValue(objectId, paramId, value, optionalUnits))
            Case APIParamObj.JunctionWeirInput
                Return New APISimpleSetResult(service.AFTAPISetWeirValue(objectId, paramId, value, optionalUnits))

            ' Reached by any kind that passed the guards but has no setter branch; a new settable
            ' kind needs a Case here as well as an entry in APIParamGetObjCategory, or it fails at
            ' one of the two.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region

End Module
