' Routes generic parameter reads and writes, keyed by an APIParamObj category and an integer
' parameter id, to the matching typed call on an IAFTAPI service, and wraps what the service
' returns in a result object. The meta-info functions classify each category: whether it is
' transient, whether it is output, and which enum types describe its parameter ids on the API side
' and internally. The get and set routines first call APIIsTransientParameter or
' APIParamGetObjCategory to turn away categories that belong to another routine, so a caller picks
' simple get, transient get, data-point set, analysis get or analysis set by category. Each Select
' Case ends in NotImplementedException, so a new APIParamObj member needs a case added to every
' function here that should accept it.
Option Explicit On

Imports System.Runtime.CompilerServices
Imports RENVEVIA
Imports CodeBase.AFTAPI


Partial Public Module AFTAPIParameters

#Region "Simple Generic"

    ''' <summary>
    ''' Reads one value from one pipe or junction, identified by objectId. paramId arrives as a
    ''' plain Integer and is cast with CType to the enum that belongs to the category; an
    ''' integer-to-enum CType in VB does not check that the value is a defined member, so an
    ''' out-of-range id reaches the service unchanged. optionalUnits is also passed through
    ''' untouched, and the service's return value becomes the single argument of APISimpleGetResult.
    ''' </summary>
    Friend Function APISimpleGet(paramObj As APIParamObj, objectId As Integer, paramId As Integer, optionalUnits As String, service As IAFTAPI) As APISimpleGetResult
        ' This guard must come first: APIIsTransientParameter throws NotImplementedException for a
        ' category it does not list, so an unknown category fails here before any other check. For
        ' PipeTransientOutput it returns True and the caller is told to use APISimpleTransientGet.
        If APIIsTransientParameter(paramObj) Then
            Throw New InvalidOperationException("Getting transient data requires the transient get")
        End If
        ' A separate guard is needed because APIIsTransientParameter returns False for
        ' TransientEventDataPoint, so the first check lets it through; the data-point routine is
        ' APISimpleTransientDataPointSet.
        If paramObj = APIParamObj.TransientEventDataPoint Then
            Throw New InvalidOperationException("Transient data table point get requires special routine")
        End If
        ' if you need to get something that doesnt fall in these affiliates then you need a case statement in the appropriate section
        If APIParamGetObjCategory(paramObj) = APIParamObjCategory.Analysis Then
            ' Analysis-category parameters take no objectId and are read through
            ' APISimpleAnalysisGet instead.
            Throw New InvalidOperationException("Analysis type requires global get")
        End If
        ' Each case pairs the category with the same API enum type that
        ' APIParamObjAPIParamListEnum returns for it. Example: paramObj = PipeOutput and paramId =
        ' 3 becomes AFTAPIGetPipeOutputValue(objectId, CType(3, APIParamPipeOutput),
        ' optionalUnits). A new case here should keep that pairing.
        Select Case paramObj

            Case APIParamObj.PipeOutput
                ' Output cases: values produced for a pipe or junction, read back per object.
                Return New APISimpleGetResult(service.AFTAPIGetPipeOutputValue(objectId, CType(paramId, APIParamPipeOutput), optionalUnits))
            Case APIParamObj.PipeHeatTransferOutput
                Return New APISimpleGetResult(service.AFTAPIGetPipeHeatTransferOutputValue(objectId, CType(paramId, APIParamPipeHeatTransferOutput), optionalUnits))
            Case APIParamObj.PipeForcesOutput
                Return New APISimpleGetResult(service.AFTAPIGetPipeForcesOutputValue(objectId, CType(paramId, APIParamPipeForcesOutput), optionalUnits))
            Case APIParamObj.PipeSlurryOutput
                Return New APISimpleGetResult(service.AFTAPIGetPipeSlurryOutputValue(objectId, CType(paramId, APIParamPipeSlurryOutput), optionalUnits))
            Case APIParamObj.JunctionCommonOutput
                Return New APISimpleGetResult(service.AFTAPIGetJunctionCommonOutputValue(objectId, CType(paramId, APIParamJunctionCommonOutput), optionalUnits))
            Case APIParamObj.JunctionPumpOutput
                Return New APISimpleGetResult(service.AFTAPIGetPumpOutputValue(objectId, CType(paramId, APIParamJunctionPumpOutput), optionalUnits))
            Case APIParamObj.JunctionHeatExchangerOutput
                Return New APISimpleGetResult(service.AFTAPIGetHeatExchangerOutputValue(objectId, CType(paramId, APIParamJunctionHeatExchangerOutput), optionalUnits))
            Case APIParamObj.JunctionValveOutput
                Return New APISimpleGetResult(service.AFTAPIGetValveOutputValue(objectId, CType(paramId, APIParamJunctionValveOutput), optionalUnits))
            Case APIParamObj.JunctionTankOutput
                Return New APISimpleGetResult(service.AFTAPIGetTankOutputValue(objectId, CType(paramId, APIParamJunctionTankOutput), optionalUnits))

            ' Input cases. Each has its own API enum and service method, although
            ' APIParamObjInternalParamListEnum maps all of them to the one internal type
            ' ComponentData.ChangeParamsEnum.
            Case APIParamObj.PipeInput
                Return New APISimpleGetResult(service.AFTAPIGetPipeInputValue(objectId, CType(paramId, APIParamPipeInput), optionalUnits))
            Case APIParamObj.JunctionCommonInput
                Return New APISimpleGetResult(service.AFTAPIGetJunctionCommonInputValue(objectId, CType(paramId, APIParamJunctionCommonInput), optionalUnits))
            Case APIParamObj.JunctionAirValveInput
                Return New APISimpleGetResult(service.AFTAPIGetAirValveInputValue(objectId, CType(paramId, APIParamJunctionAirValveInput), optionalUnits))
            Case APIParamObj.JunctionAreaChangeInput
                Return New APISimpleGetResult(service.AFTAPIGetAreaChangeInputValue(objectId, CType(paramId, APIParamJunctionAreaChangeInput), optionalUnits))
            Case APIParamObj.JunctionAssignedFlowInput
                Return New APISimpleGetResult(service.AFTAPIGetAssignedFlowInputValue(objectId, CType(paramId, APIParamJunctionAssignedFlowInput), optionalUnits))
            Case APIParamObj.JunctionAssignedPressureInput
                Return New APISimpleGetResult(service.AFTAPIGetAssignedPressureInputValue(objectId, CType(paramId, APIParamJunctionAssignedPressureInput), optionalUnits))
            Case APIParamObj.JunctionBranchInput
                Return New APISimpleGetResult(service.AFTAPIGetBranchInputValue(objectId, CType(paramId, APIParamJunctionBranchInput), optionalUnits))
            Case APIParamObj.JunctionCheckValveInput
                Return New APISimpleGetResult(service.AFTAPIGetCheckValveInputValue(objectId, CType(paramId, APIParamJunctionCheckValveInput), optionalUnits))
            Case APIParamObj.JunctionControlValveInput
                Return New APISimpleGetResult(service.AFTAPIGetControlValveInputValue(objectId, CType(paramId, APIParamJunctionControlValveInput), optionalUnits))
            Case APIParamObj.JunctionElbowInput
                Return New APISimpleGetResult(service.AFTAPIGetElbowInputValue(objectId, CType(paramId, APIParamJunctionElbowInput), optionalUnits))
            Case APIParamObj.JunctionGasAccumulatorInput
                Return New APISimpleGetResult(service.AFTAPIGetGasAccumulatorInputValue(objectId, CType(paramId, APIParamJunctionGasAccumulatorInput), optionalUnits))
            Case APIParamObj.JunctionGeneralComponentInput
                Return New APISimpleGetResult(service.AFTAPIGetGeneralComponentInputValue(objectId, CType(paramId, APIParamJunctionGeneralComponentInput), optionalUnits))
            Case APIParamObj.JunctionHeatExchangerInput
                Return New APISimpleGetResult(service.AFTAPIGetHeatExchangerInputValue(objectId, CType(paramId, APIParamJunctionHeatExchangerInput), optionalUnits))
            Case APIParamObj.JunctionLiquidAccumulatorInput
                Return New APISimpleGetResult(service.AFTAPIGetLiquidAccumulatorInputValue(objectId, CType(paramId, APIParamJunctionLiquidAccumulatorInput), optionalUnits))
            Case APIParamObj.JunctionOrificeInput
                Return New APISimpleGetResult(service.AFTAPIGetOrificeInputValue(objectId, CType(paramId, APIParamJunctionOrificeInput), optionalUnits))
            Case APIParamObj.JunctionPumpInput
                Return New APISimpleGetResult(service.AFTAPIGetPumpInputValue(objectId, CType(paramId, APIParamJunctionPumpInput), optionalUnits))
            Case APIParamObj.JunctionReliefValveInput
                Return New APISimpleGetResult(service.AFTAPIGetReliefValveInputValue(objectId, CType(paramId, APIParamJunctionReliefValveInput), optionalUnits))
            Case APIParamObj.JunctionScreenInput
                Return New APISimpleGetResult(service.AFTAPIGetScreenInputValue(objectId, CType(paramId, APIParamJunctionScreenInput), optionalUnits))
            Case APIParamObj.JunctionSprayInput
                Return New APISimpleGetResult(service.AFTAPIGetSprayInputValue(objectId, CType(paramId, APIParamJunctionSprayInput), optionalUnits))
            Case APIParamObj.JunctionSurgeTankInput
                Return New APISimpleGetResult(service.AFTAPIGetSurgeTankInputValue(objectId, CType(paramId, APIParamJunctionSurgeTankInput), optionalUnits))
            Case APIParamObj.JunctionTankInput
                Return New APISimpleGetResult(service.AFTAPIGetTankInputValue(objectId, CType(paramId, APIParamJunctionTankInput), optionalUnits))
            Case APIParamObj.JunctionThreeWayValveInput
                Return New APISimpleGetResult(service.AFTAPIGetThreeWayValveInputValue(objectId, CType(paramId, APIParamJunctionThreeWayValveInput), optionalUnits))
            Case APIParamObj.JunctionValveInput
                Return New APISimpleGetResult(service.AFTAPIGetValveInputValue(objectId, CType(paramId, APIParamJunctionValveInput), optionalUnits))
            Case APIParamObj.JunctionVenturiInput
                Return New APISimpleGetResult(service.AFTAPIGetVenturiInputValue(objectId, CType(paramId, APIParamJunctionVenturiInput), optionalUnits))
            Case APIParamObj.JunctionWeirInput
                Return New APISimpleGetResult(service.AFTAPIGetWeirInputValue(objectId, CType(paramId, APIParamJunctionWeirInput), optionalUnits))

            ' Reached by a category that passes all three guards above but has no case in this
            ' list.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Transient counterpart of APISimpleGet. The service is asked for the pipe's max/min transient
    ''' output; minMax is not sent to the service but is handed, together with the returned value,
    ''' to the APISimpleTransientGetResult constructor.
    ''' </summary>
    Friend Function APISimpleTransientGet(paramObj As APIParamObj, minMax As APISimpleTransientGetResult.MinMax, objectId As Integer, paramId As Integer, optionalUnits As String, service As IAFTAPI) As APISimpleTransientGetResult
        ' APIIsTransientParameter returns True only for PipeTransientOutput, so that is the only
        ' category that gets past this check; an unlisted category throws NotImplementedException
        ' inside the call instead of reaching this message.
        If Not APIIsTransientParameter(paramObj) Then
            Throw New InvalidOperationException("Simple Transient Get only functions on transient parameters")
        End If
        Select Case paramObj
            Case APIParamObj.PipeTransientOutput
                ' paramId is cast to APIParamPipeTransientOutput, the type
                ' APIParamObjAPIParamListEnum reports for this category, with no range check by
                ' the cast.
                Return New APISimpleTransientGetResult(service.AFTAPIGetPipeMaxMinTransientOutputValue(objectId, CType(paramId, APIParamPipeTransientOutput), optionalUnits), minMax)

            ' Unreachable while PipeTransientOutput is the only transient category; it is reached
            ' once another category is marked transient without a case being added here.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Writes one cell of a transient event table for the object, chosen by eventToSet, row and
    ''' col. The value travels as a String and any parsing or validation happens in the service.
    ''' Unlike the other routines there is no paramId, and the event number takes its place;
    ''' APIParamObjAPIParamListEnum accordingly reports TransientEventNum for this category.
    ''' </summary>
    Friend Function APISimpleTransientDataPointSet(paramObj As APIParamObj, eventToSet As AFTAPI.TransientEventNum, objectId As Integer, row As Integer, col As Integer, value As String, service As IAFTAPI) As APISimpleTransientDataPointSetResult
        ' The exception thrown here carries no message, unlike the other guards in this file.
        If paramObj <> APIParamObj.TransientEventDataPoint Then
            Throw New InvalidOperationException
        Else
            ' The service's return value is wrapped as the only argument of
            ' APISimpleTransientDataPointSetResult.
            Return New APISimpleTransientDataPointSetResult(service.AFTAPISetTransientDataPoint(objectId, eventToSet, row, col, value))
        End If
    End Function
    ''' <summary>
    ''' Sets a model-wide analysis parameter, so no objectId is taken. value is a String and
    ''' optionalUnits is forwarded so the service can interpret it. FluidProperties and
    ''' ImpulseSectioning are the two cases; these are also the only two non-input categories
    ''' besides TransientEventDataPoint for which APIParamObjIsOutput returns False.
    ''' </summary>
    Friend Function APISimpleAnalysisSet(paramObj As APIParamObj, paramId As Integer, value As String, optionalUnits As String, service As IAFTAPI) As APISimpleSetResult
        If APIParamGetObjCategory(paramObj) <> APIParamObjCategory.Analysis Then
            Throw New InvalidOperationException("Simple Analysis Set only functions on analysis parameters")
        End If
        Select Case paramObj
            Case APIParamObj.FluidProperties
                ' Example: paramId 2 is sent as CType(2, APIParamFluidProperties) with value and
                ' optionalUnits unchanged.
                Return New APISimpleSetResult(service.AFTAPISetFluidPropertiesValue(CType(paramId, APIParamFluidProperties), value, optionalUnits))
            Case APIParamObj.ImpulseSectioning
                Return New APISimpleSetResult(service.AFTAPISetImpulseSectioningValue(CType(paramId, APIParamImpulseSectioning), value, optionalUnits))
            ' GlobalResults has no case here, and APIParamObjIsOutput marks it as output, so a set
            ' request for it ends in NotImplementedException after the category guard.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Reads a model-wide analysis value with no objectId. It accepts one more category than
    ''' APISimpleAnalysisSet: GlobalResults, which can be read but not set through these routines.
    ''' </summary>
    Friend Function APISimpleAnalysisGet(paramObj As APIParamObj, paramId As Integer, optionalUnits As String, service As IAFTAPI) As APISimpleGetResult
        If APIParamGetObjCategory(paramObj) <> APIParamObjCategory.Analysis Then
            Throw New InvalidOperationException("Simple Analysis Get only functions on analysis parameters")
        End If
        Select Case paramObj
            Case APIParamObj.FluidProperties
                Return New APISimpleGetResult(service.AFTAPIGetFluidPropertiesValue(CType(paramId, APIParamFluidProperties), optionalUnits))
            Case APIParamObj.ImpulseSectioning
                Return New APISimpleGetResult(service.AFTAPIGetImpulseSectioningValue(CType(paramId, APIParamImpulseSectioning), optionalUnits))
            Case APIParamObj.GlobalResults
                ' The cast to APIParamGlobalResults matches the type APIParamObjAPIParamListEnum
                ' returns for GlobalResults.
                Return New APISimpleGetResult(service.AFTAPIGetGlobalResultsValue(CType(paramId, APIParamGlobalResults), optionalUnits))

            Case Else
                Throw New NotImplementedException
        End Select
    End Function


#End Region

#Region "Param Meta Info"

    ''' <summary>
    ''' Every category is listed explicitly, and the Else branch throws instead of defaulting to
    ''' False, so a new category must be classified here before APISimpleGet or
    ''' APISimpleTransientGet can accept it.
    ''' </summary>
    Friend Function APIIsTransientParameter(paramObj As APIParamObj) As Boolean
        Select Case paramObj
            Case APIParamObj.PipeTransientOutput
                Return True
            ' TransientEventDataPoint is in the False group even though it deals with transient
            ' data, which is why APISimpleGet checks for it separately.
            Case APIParamObj.PipeOutput,
                 APIParamObj.PipeHeatTransferOutput,
                 APIParamObj.PipeForcesOutput,
                 APIParamObj.PipeSlurryOutput,
                 APIParamObj.JunctionCommonOutput,
                 APIParamObj.JunctionHeatExchangerOutput,
                 APIParamObj.JunctionPumpOutput,
                 APIParamObj.JunctionValveOutput,
                 APIParamObj.JunctionTankOutput,
                 APIParamObj.PipeInput,
                 APIParamObj.JunctionCommonInput,
                 APIParamObj.JunctionAirValveInput,
                 APIParamObj.JunctionAreaChangeInput,
                 APIParamObj.JunctionAssignedFlowInput,
                 APIParamObj.JunctionAssignedPressureInput,
                 APIParamObj.JunctionBranchInput,
                 APIParamObj.JunctionCheckValveInput,
                 APIParamObj.JunctionControlValveInput,
                 APIParamObj.JunctionElbowInput,
                 APIParamObj.JunctionGasAccumulatorInput,
                 APIParamObj.JunctionGeneralComponentInput,
                 APIParamObj.JunctionHeatExchangerInput,
                 APIParamObj.JunctionLiquidAccumulatorInput,
                 APIParamObj.JunctionOrificeInput,
                 APIParamObj.JunctionPumpInput,
                 APIParamObj.JunctionReliefValveInput,
                 APIParamObj.JunctionScreenInput,
                 APIParamObj.JunctionSprayInput,
                 APIParamObj.JunctionSurgeTankInput,
                 APIParamObj.JunctionTankInput,
                 APIParamObj.JunctionThreeWayValveInput,
                 APIParamObj.JunctionValveInput,
                 APIParamObj.JunctionVenturiInput,
                 APIParamObj.JunctionWeirInput,
                 APIParamObj.TransientEventDataPoint,
                 APIParamObj.FluidProperties,
                 APIParamObj.ImpulseSectioning,
                 APIParamObj.GlobalResults
                Return False

            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Gives the internal enum type that the category's parameter ids correspond to, as opposed to
    ''' the API-facing enum from APIParamObjAPIParamListEnum. Output categories each map to their
    ''' own internal enum, while every input category shares one type. It returns Nothing for
    ''' categories with no internal enum, so callers must check for Nothing before using the result.
    ''' </summary>
    Friend Function APIParamObjInternalParamListEnum(paramObj As APIParamObj) As Type
        Select Case paramObj
            Case APIParamObj.PipeOutput
                Return GetType(GlobalDeclarations.PipeOutputParameters)
            Case APIParamObj.JunctionCommonOutput
                Return GetType(GlobalDeclarations.JctOutputParameters)
            Case APIParamObj.PipeHeatTransferOutput
                Return GetType(GlobalDeclarations.PipeHTOutputEnum)
            Case APIParamObj.PipeForcesOutput
                Return GetType(GlobalDeclarations.ForceSumOutputEnum)
            Case APIParamObj.PipeSlurryOutput
                Return GetType(GlobalDeclarations.SlurryOutputEnum)
            Case APIParamObj.PipeTransientOutput
                Return GetType(GlobalDeclarations.transFilePipeEnum)
            Case APIParamObj.JunctionPumpOutput
                Return GetType(GlobalDeclarations.pumpsumOutputEnum)
            Case APIParamObj.JunctionHeatExchangerOutput
                Return GetType(GlobalDeclarations.hexsumOutputEnum)
            Case APIParamObj.JunctionValveOutput
                Return GetType(GlobalDeclarations.valvesumOutputEnum)
            Case APIParamObj.JunctionTankOutput
                Return GetType(GlobalDeclarations.tanksumOutputEnum)

            ' All input categories share ComponentData.ChangeParamsEnum, so an internal id alone
            ' cannot tell which junction type it came from; the category has to be kept alongside
            ' it.
            Case APIParamObj.PipeInput,
                 APIParamObj.JunctionCommonInput,
                 APIParamObj.JunctionAirValveInput,
                 APIParamObj.JunctionAreaChangeInput,
                 APIParamObj.JunctionAssignedFlowInput,
                 APIParamObj.JunctionAssignedPressureInput,
                 APIParamObj.JunctionBranchInput,
                 APIParamObj.JunctionCheckValveInput,
                 APIParamObj.JunctionControlValveInput,
                 APIParamObj.JunctionElbowInput,
                 APIParamObj.JunctionGasAccumulatorInput,
                 APIParamObj.JunctionGeneralComponentInput,
                 APIParamObj.JunctionHeatExchangerInput,
                 APIParamObj.JunctionLiquidAccumulatorInput,
                 APIParamObj.JunctionOrificeInput,
                 APIParamObj.JunctionPumpInput,
                 APIParamObj.JunctionReliefValveInput,
                 APIParamObj.JunctionScreenInput,
                 APIParamObj.JunctionSprayInput,
                 APIParamObj.JunctionSurgeTankInput,
                 APIParamObj.JunctionTankInput,
                 APIParamObj.JunctionThreeWayValveInput,
                 APIParamObj.JunctionValveInput,
                 APIParamObj.JunctionVenturiInput,
                 APIParamObj.JunctionWeirInput
                Return GetType(ComponentData.ChangeParamsEnum)

            ' Nothing here is a valid answer meaning there is no internal enum. It is distinct
            ' from the NotImplementedException thrown for unlisted categories.
            Case APIParamObj.TransientEventDataPoint,
                 APIParamObj.FluidProperties,
                 APIParamObj.ImpulseSectioning,
                 APIParamObj.GlobalResults
                Return Nothing
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Gives the API-facing enum type for a category, the same type that the get and set routines
    ''' cast paramId to. Unlike APIParamObjInternalParamListEnum it never returns Nothing: every
    ''' listed category has a type, and an unlisted one throws.
    ''' </summary>
    Friend Function APIParamObjAPIParamListEnum(paramObj As APIParamObj) As Type
        Select Case paramObj
            Case APIParamObj.PipeOutput
                Return GetType(APIParamPipeOutput)
            Case APIParamObj.PipeHeatTransferOutput
                Return GetType(APIParamPipeHeatTransferOutput)
            Case APIParamObj.PipeForcesOutput
                Return GetType(APIParamPipeForcesOutput)
            Case APIParamObj.PipeSlurryOutput
                Return GetType(APIParamPipeSlurryOutput)
            Case APIParamObj.PipeTransientOutput
                Return GetType(APIParamPipeTransientOutput)
            Case APIParamObj.JunctionCommonOutput
                Return GetType(APIParamJunctionCommonOutput)
            Case APIParamObj.JunctionPumpOutput
                Return GetType(APIParamJunctionPumpOutput)
            Case APIParamObj.JunctionHeatExchangerOutput
                Return GetType(APIParamJunctionHeatExchangerOutput)
            Case APIParamObj.JunctionValveOutput
                Return GetType(APIParamJunctionValveOutput)
            Case APIParamObj.JunctionTankOutput
                Return GetType(APIParamJunctionTankOutput)
            Case APIParamObj.PipeInput
                Return GetType(APIParamPipeInput)
            Case APIParamObj.JunctionCommonInput
                Return GetType(APIParamJunctionCommonInput)
            Case APIParamObj.JunctionAirValveInput
                Return GetType(APIParamJunctionAirValveInput)
            Case APIParamObj.JunctionAreaChangeInput
                Return GetType(APIParamJunctionAreaChangeInput)
            Case APIParamObj.JunctionAssignedFlowInput
                Return GetType(APIParamJunctionAssignedFlowInput)
            Case APIParamObj.JunctionAssignedPressureInput
                Return GetType(APIParamJunctionAssignedPressureInput)
            Case APIParamObj.JunctionBranchInput
                Return GetType(APIParamJunctionBranchInput)
            Case APIParamObj.JunctionCheckValveInput
                Return GetType(APIParamJunctionCheckValveInput)
            Case APIParamObj.JunctionControlValveInput
                Return GetType(APIParamJunctionControlValveInput)
            Case APIParamObj.JunctionElbowInput
                Return GetType(APIParamJunctionElbowInput)
            Case APIParamObj.JunctionGasAccumulatorInput
                Return GetType(APIParamJunctionGasAccumulatorInput)
            Case APIParamObj.JunctionGeneralComponentInput
                Return GetType(APIParamJunctionGeneralComponentInput)
            Case APIParamObj.JunctionHeatExchangerInput
                Return GetType(APIParamJunctionHeatExchangerInput)
            Case APIParamObj.JunctionLiquidAccumulatorInput
                Return GetType(APIParamJunctionLiquidAccumulatorInput)
            Case APIParamObj.JunctionOrificeInput
                Return GetType(APIParamJunctionOrificeInput)
            Case APIParamObj.JunctionPumpInput
                Return GetType(APIParamJunctionPumpInput)
            Case APIParamObj.JunctionReliefValveInput
                Return GetType(APIParamJunctionReliefValveInput)
            Case APIParamObj.JunctionScreenInput
                Return GetType(APIParamJunctionScreenInput)
            Case APIParamObj.JunctionSprayInput
                Return GetType(APIParamJunctionSprayInput)
            Case APIParamObj.JunctionSurgeTankInput
                Return GetType(APIParamJunctionSurgeTankInput)
            Case APIParamObj.JunctionTankInput
                Return GetType(APIParamJunctionTankInput)
            Case APIParamObj.JunctionThreeWayValveInput
                Return GetType(APIParamJunctionThreeWayValveInput)
            Case APIParamObj.JunctionValveInput
                Return GetType(APIParamJunctionValveInput)
            Case APIParamObj.JunctionVenturiInput
                Return GetType(APIParamJunctionVenturiInput)
            Case APIParamObj.JunctionWeirInput
                Return GetType(APIParamJunctionWeirInput)

            ' For the data-point category the type is the event-number enum, matching the
            ' eventToSet argument of APISimpleTransientDataPointSet rather than a parameter-id
            ' enum.
            Case APIParamObj.TransientEventDataPoint
                Return GetType(AFTAPI.TransientEventNum)
            Case APIParamObj.FluidProperties
                Return GetType(APIParamFluidProperties)
            Case APIParamObj.ImpulseSectioning
                Return GetType(APIParamImpulseSectioning)
            Case APIParamObj.GlobalResults
                Return GetType(APIParamGlobalResults)
            Case Else
                Throw New NotImplementedException
        End Select
    End Function
    ''' <summary>
    ''' Returns True for the ten pipe and junction output categories, including PipeTransientOutput,
    ''' and for GlobalResults. It returns False for every input category, TransientEventDataPoint,
    ''' FluidProperties and ImpulseSectioning, so the False group matches the writable categories
    ''' handled by APISimpleAnalysisSet and APISimpleTransientDataPointSet, together with the
    ''' inputs.
    ''' </summary>
    Friend Function APIParamObjIsOutput(paramObj As APIParamObj) As Boolean
        Select Case paramObj
            Case APIParamObj.PipeOutput,
                 APIParamObj.PipeTransientOutput,
                 APIParamObj.PipeHeatTransferOutput,
                 APIParamObj.PipeForcesOutput,
                 APIParamObj.PipeSlurryOutput,
                 APIParamObj.JunctionCommonOutput,
                 APIParamObj.JunctionHeatExchangerOutput,
                 APIParamObj.JunctionPumpOutput,
                 APIParamObj.JunctionValveOutput,
                 APIParamObj.JunctionTankOutput,
                 APIParamObj.GlobalResults
                Return True

            Case APIParamObj.PipeInput,
                 APIParamObj.JunctionCommonInput,
                 APIParamObj.JunctionAirValveInput,
                 APIParamObj.JunctionAreaChangeInput,
                 APIParamObj.JunctionAssignedFlowInput,
                 APIParamObj.JunctionAssignedPressureInput,
                 APIParamObj.JunctionBranchInput,
                 APIParamObj.JunctionCheckValveInput,
                 APIParamObj.JunctionControlValveInput,
                 APIParamObj.JunctionElbowInput,
                 APIParamObj.JunctionGasAccumulatorInput,
                 APIParamObj.JunctionGeneralComponentInput,
                 APIParamObj.JunctionHeatExchangerInput,
                 APIParamObj.JunctionLiquidAccumulatorInput,
                 APIParamObj.JunctionOrificeInput,
                 APIParamObj.JunctionPumpInput,
                 APIParamObj.JunctionReliefValveInput,
                 APIParamObj.JunctionScreenInput,
                 APIParamObj.JunctionSprayInput,
                 APIParamObj.JunctionSurgeTankInput,
                 APIParamObj.JunctionTankInput,
                 APIParamObj.JunctionThreeWayValveInput,
                 APIParamObj.JunctionValveInput,
                 APIParamObj.JunctionVenturiInput,
                 APIParamObj.JunctionWeirInput,
                 APIParamObj.TransientEventDataPoint,
                 APIParamObj.FluidProperties,
                 APIParamObj.ImpulseSectioning
                Return False

            ' As in the other classifiers, an unlisted category throws instead of being treated as
            ' input or output.
            Case Else
                Throw New NotImplementedException
        End Select
    End Function

#End Region

End Module
