' Builds a lookup from every APIParamObj category to an APIParamObjInfo holding one
' APIParamInfoExt for each member of that category's own parameter enum. Each entry gets a display
' name, the enum member's name, a .NET type, an internal id, a unit family and a flag for whether
' it applies in the running application. Output categories read name, unit and visibility from
' module-level output tables indexed by the internal id. Input categories take the name from
' GetChangeParamText and the rest from per-enum helper functions. The last few categories use the
' enum value itself as the internal id. Categories not valid in the app context are stored
' unfilled, and a valid category with no matching Case stops the whole build with
' NotImplementedException.
Partial Public Module AFTAPIParameters

    ''' <summary>
    ''' Creates a fresh dictionary on every call and caches nothing, so each call repeats the full
    ''' walk over every category and member. The result has one key per APIParamObj value, including
    ''' the categories that are skipped, so a caller can index it by any APIParamObj value without a
    ''' missing-key check. Because infos.Add throws ArgumentException on a key it already holds, the
    ''' build fails if the same category value is ever visited twice.
    ''' </summary>
    Friend Function APIGenerateInfos() As Dictionary(Of APIParamObj, APIParamObjInfo)
        ' Keyed by info.ParamObj, which the APIParamObjInfo constructor receives from the loop
        ' variable, so each key matches the category it was built for.
        Dim infos As New Dictionary(Of APIParamObj, APIParamObjInfo)
        ' Reused holder: a new APIParamObjInfo is assigned on every outer iteration, so entries
        ' already stored in infos are not overwritten by later iterations.
        Dim info As APIParamObjInfo
        ' Likewise reassigned to a new APIParamInfoExt for every member, so each stored parameter
        ' entry is its own object even though one variable is used throughout.
        Dim ext As APIParamInfoExt
        ' Enum.GetValues returns an untyped Array, and the typed control variable converts each
        ' element to APIParamObj; values come back sorted by their numeric value.
        For Each paramObj As APIParamObj In [Enum].GetValues(GetType(APIParamObj))
            ' The constructor settles IsValidInAppContext before any parameters exist; the method
            ' only reads that flag and never changes it.
            info = New APIParamObjInfo(paramObj)
            ' A category that does not apply is still stored, so lookups by any APIParamObj value
            ' succeed, but its parameter enum, tables and helpers are never touched, and it can
            ' never reach Case Else.
            If Not info.IsValidInAppContext Then
                infos.Add(info.ParamObj, info)
                ' Continue For skips the infos.Add at the bottom of the loop; without it the same
                ' key would be added twice and Add would throw.
                Continue For
            End If
            ' Every Case follows one sequence. First the ext is built from the owning info, the
            ' enum member, its mapped internal id and its .NET type. Then Name, NameOfEnum,
            ' UnitFamily and IsValidInAppContext are set, and the entry is registered under
            ' ext.ParamId. The setters come after construction because the name and unit lookups
            ' read ext.EquivalentInternalId, which the constructor stores from the mapping call.
            Select Case paramObj
                ' For pipe outputs, the row in PipeOutputParams is chosen by the mapped internal
                ' id, not by the API enum member itself, so the API numbering and the table layout
                ' are linked only through APIParamPipeOutputEquivalentInternalId.
                Case APIParamObj.PipeOutput
                    For Each out As APIParamPipeOutput In [Enum].GetValues(GetType(APIParamPipeOutput))
                        ext = New APIParamInfoExt(info, out, APIParamPipeOutputEquivalentInternalId(out), APIParamPipeOutputType(out))
                        ' Name, UnitFamily and the validity flag all come from the same table row,
                        ' so they stay consistent with each other for a given internal id.
                        ext.Name = PipeOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = PipeOutputParams(ext.EquivalentInternalId).UnitType
                        ' Only the sign of DisplayStatus matters. For example, a row with
                        ' DisplayStatus -1 gives False, while 0 or 3 both give True. A category
                        ' that is valid in context can therefore still contain individual members
                        ' flagged invalid.
                        ext.IsValidInAppContext = PipeOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        ' Entries are added in the order GetValues returns the members, that is,
                        ' ascending by enum value.
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Transient pipe outputs follow the pipe-output pattern but read
                ' PipeTransOutputParams, so they carry their own names, units and visibility,
                ' separate from the steady-state pipe outputs.
                Case APIParamObj.PipeTransientOutput
                    For Each out As APIParamPipeTransientOutput In [Enum].GetValues(GetType(APIParamPipeTransientOutput))
                        ext = New APIParamInfoExt(info, out, APIParamPipeTransientOutputEquivalentInternalId(out), APIParamPipeTransientOutputType(out))
                        ' The index is again the mapped internal id; an id outside the table's
                        ' bounds would raise an exception here and end the whole build.
                        ext.Name = PipeTransOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = PipeTransOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = PipeTransOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Junction outputs common to all junction kinds use the JctOutputParams table
                ' through their own id mapping.
                Case APIParamObj.JunctionCommonOutput
                    For Each out As APIParamJunctionCommonOutput In [Enum].GetValues(GetType(APIParamJunctionCommonOutput))
                        ext = New APIParamInfoExt(info, out, APIParamJunctionCommonOutputEquivalentInternalId(out), APIParamJunctionCommonOutputType(out))
                        ext.Name = JctOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = JctOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = JctOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Pipe inputs differ from outputs. The display name comes from GetChangeParamText
                ' for the pipe object type and the internal id. The unit family and validity come
                ' from helper functions keyed by the API enum member rather than by the internal
                ' id.
                Case APIParamObj.PipeInput
                    For Each param As APIParamPipeInput In [Enum].GetValues(GetType(APIParamPipeInput))
                        ext = New APIParamInfoExt(info, param, APIParamPipeInputEquivalentInternalId(param), APIParamPipeInputType(param))
                        ' objtypePipe selects the pipe set of internal ids, so the same numeric id
                        ' can name a different parameter when passed with objtypeJct.
                        ext.Name = GetChangeParamText(objtypesEnum.objtypePipe, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamPipeInputUnitFamily(param)
                        ' Validity comes from a helper, not from a table's DisplayStatus, so input
                        ' entries are not affected by output-table visibility.
                        ext.IsValidInAppContext = APIParamPipeInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Common junction inputs use the input pattern with objtypeJct, and every
                ' junction-specific input category below passes that same object type. Their
                ' internal ids are therefore all resolved by GetChangeParamText within one
                ' junction id space, even though each category has its own mapping function.
                Case APIParamObj.JunctionCommonInput
                    For Each param As APIParamJunctionCommonInput In [Enum].GetValues(GetType(APIParamJunctionCommonInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionCommonInputEquivalentInternalId(param), APIParamJunctionCommonInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionCommonInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionCommonInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Pipe heat-transfer outputs read PipeHTOutputParams; the pattern is the same as
                ' the other output tables.
                Case APIParamObj.PipeHeatTransferOutput
                    For Each out As APIParamPipeHeatTransferOutput In [Enum].GetValues(GetType(APIParamPipeHeatTransferOutput))
                        ext = New APIParamInfoExt(info, out, APIParamPipeHeatTransferOutputEquivalentInternalId(out), APIParamPipeHeatTransferOutputType(out))
                        ext.Name = PipeHTOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = PipeHTOutputParams(ext.EquivalentInternalId).UnitType
                        ' As with the other output rows, a negative DisplayStatus marks the member
                        ' as not applicable, while the category itself stays valid.
                        ext.IsValidInAppContext = PipeHTOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Pipe force outputs are filled from ForceSumOutputParams, so the table name and
                ' the category name differ; the link is only this Case.
                Case APIParamObj.PipeForcesOutput
                    For Each out As APIParamPipeForcesOutput In [Enum].GetValues(GetType(APIParamPipeForcesOutput))
                        ext = New APIParamInfoExt(info, out, APIParamPipeForcesOutputEquivalentInternalId(out), APIParamPipeForcesOutputType(out))
                        ext.Name = ForceSumOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = ForceSumOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = ForceSumOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Pipe slurry outputs use SlurryOutputParams with the APIParamPipeSlurryOutput
                ' mapping.
                Case APIParamObj.PipeSlurryOutput
                    For Each out As APIParamPipeSlurryOutput In [Enum].GetValues(GetType(APIParamPipeSlurryOutput))
                        ext = New APIParamInfoExt(info, out, APIParamPipeSlurryOutputEquivalentInternalId(out), APIParamPipeSlurryOutputType(out))
                        ext.Name = SlurryOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = SlurryOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = SlurryOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Pump outputs are a junction category filled from PumpSumOutputParams.
                Case APIParamObj.JunctionPumpOutput
                    For Each out As APIParamJunctionPumpOutput In [Enum].GetValues(GetType(APIParamJunctionPumpOutput))
                        ext = New APIParamInfoExt(info, out, APIParamJunctionPumpOutputEquivalentInternalId(out), APIParamJunctionPumpOutputType(out))
                        ext.Name = PumpSumOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = PumpSumOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = PumpSumOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Heat exchanger junction outputs are filled from HexSumOutputParams.
                Case APIParamObj.JunctionHeatExchangerOutput
                    For Each out As APIParamJunctionHeatExchangerOutput In [Enum].GetValues(GetType(APIParamJunctionHeatExchangerOutput))
                        ext = New APIParamInfoExt(info, out, APIParamJunctionHeatExchangerOutputEquivalentInternalId(out), APIParamJunctionHeatExchangerOutputType(out))
                        ext.Name = HexSumOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = HexSumOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = HexSumOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Valve junction outputs are filled from ValveSumOutputParams.
                Case APIParamObj.JunctionValveOutput
                    For Each out As APIParamJunctionValveOutput In [Enum].GetValues(GetType(APIParamJunctionValveOutput))
                        ext = New APIParamInfoExt(info, out, APIParamJunctionValveOutputEquivalentInternalId(out), APIParamJunctionValveOutputType(out))
                        ext.Name = ValveSumOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = ValveSumOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = ValveSumOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Tank junction outputs are filled from TankSumOutputParams; this is the last
                ' table-driven output category.
                Case APIParamObj.JunctionTankOutput
                    For Each out As APIParamJunctionTankOutput In [Enum].GetValues(GetType(APIParamJunctionTankOutput))
                        ext = New APIParamInfoExt(info, out, APIParamJunctionTankOutputEquivalentInternalId(out), APIParamJunctionTankOutputType(out))
                        ext.Name = TankSumOutputParams(ext.EquivalentInternalId).OutputCtrlName
                        ext.NameOfEnum = out.ToString
                        ext.UnitFamily = TankSumOutputParams(ext.EquivalentInternalId).UnitType
                        ext.IsValidInAppContext = TankSumOutputParams(ext.EquivalentInternalId).DisplayStatus >= 0
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' From here through the weir inputs, each junction kind has four helpers of its
                ' own, for the internal id, the type, the unit family and validity. Its enum
                ' members are resolved through them, and the name comes from GetChangeParamText.
                Case APIParamObj.JunctionAirValveInput
                    For Each param As APIParamJunctionAirValveInput In [Enum].GetValues(GetType(APIParamJunctionAirValveInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionAirValveInputEquivalentInternalId(param), APIParamJunctionAirValveInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionAirValveInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionAirValveInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Area change inputs use the same four-helper pattern; only the enum and helper
                ' family change.
                Case APIParamObj.JunctionAreaChangeInput
                    For Each param As APIParamJunctionAreaChangeInput In [Enum].GetValues(GetType(APIParamJunctionAreaChangeInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionAreaChangeInputEquivalentInternalId(param), APIParamJunctionAreaChangeInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionAreaChangeInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionAreaChangeInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Assigned-flow inputs are resolved through the APIParamJunctionAssignedFlowInput
                ' helpers.
                Case APIParamObj.JunctionAssignedFlowInput
                    For Each param As APIParamJunctionAssignedFlowInput In [Enum].GetValues(GetType(APIParamJunctionAssignedFlowInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionAssignedFlowInputEquivalentInternalId(param), APIParamJunctionAssignedFlowInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionAssignedFlowInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionAssignedFlowInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Assigned-pressure inputs are resolved through their own helper family in the
                ' same way.
                Case APIParamObj.JunctionAssignedPressureInput
                    For Each param As APIParamJunctionAssignedPressureInput In [Enum].GetValues(GetType(APIParamJunctionAssignedPressureInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionAssignedPressureInputEquivalentInternalId(param), APIParamJunctionAssignedPressureInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionAssignedPressureInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionAssignedPressureInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Branch inputs use the same pattern.
                Case APIParamObj.JunctionBranchInput
                    For Each param As APIParamJunctionBranchInput In [Enum].GetValues(GetType(APIParamJunctionBranchInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionBranchInputEquivalentInternalId(param), APIParamJunctionBranchInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionBranchInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionBranchInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Check valve inputs use the same pattern.
                Case APIParamObj.JunctionCheckValveInput
                    For Each param As APIParamJunctionCheckValveInput In [Enum].GetValues(GetType(APIParamJunctionCheckValveInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionCheckValveInputEquivalentInternalId(param), APIParamJunctionCheckValveInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionCheckValveInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionCheckValveInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Control valve inputs use the same pattern.
                Case APIParamObj.JunctionControlValveInput
                    For Each param As APIParamJunctionControlValveInput In [Enum].GetValues(GetType(APIParamJunctionControlValveInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionControlValveInputEquivalentInternalId(param), APIParamJunctionControlValveInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionControlValveInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionControlValveInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Elbow inputs use the same pattern.
                Case APIParamObj.JunctionElbowInput
                    For Each param As APIParamJunctionElbowInput In [Enum].GetValues(GetType(APIParamJunctionElbowInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionElbowInputEquivalentInternalId(param), APIParamJunctionElbowInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionElbowInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionElbowInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Gas accumulator inputs use the same pattern.
                Case APIParamObj.JunctionGasAccumulatorInput
                    For Each param As APIParamJunctionGasAccumulatorInput In [Enum].GetValues(GetType(APIParamJunctionGasAccumulatorInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionGasAccumulatorInputEquivalentInternalId(param), APIParamJunctionGasAccumulatorInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionGasAccumulatorInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionGasAccumulatorInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' General component inputs use the same pattern.
                Case APIParamObj.JunctionGeneralComponentInput
                    For Each param As APIParamJunctionGeneralComponentInput In [Enum].GetValues(GetType(APIParamJunctionGeneralComponentInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionGeneralComponentInputEquivalentInternalId(param), APIParamJunctionGeneralComponentInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionGeneralComponentInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionGeneralComponentInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Heat exchanger inputs are resolved separately from the heat exchanger outputs
                ' above: the name comes from GetChangeParamText rather than from
                ' HexSumOutputParams.
                Case APIParamObj.JunctionHeatExchangerInput
                    For Each param As APIParamJunctionHeatExchangerInput In [Enum].GetValues(GetType(APIParamJunctionHeatExchangerInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionHeatExchangerInputEquivalentInternalId(param), APIParamJunctionHeatExchangerInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionHeatExchangerInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionHeatExchangerInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Liquid accumulator inputs use the same pattern.
                Case APIParamObj.JunctionLiquidAccumulatorInput
                    For Each param As APIParamJunctionLiquidAccumulatorInput In [Enum].GetValues(GetType(APIParamJunctionLiquidAccumulatorInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionLiquidAccumulatorInputEquivalentInternalId(param), APIParamJunctionLiquidAccumulatorInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionLiquidAccumulatorInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionLiquidAccumulatorInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Orifice inputs use the same pattern.
                Case APIParamObj.JunctionOrificeInput
                    For Each param As APIParamJunctionOrificeInput In [Enum].GetValues(GetType(APIParamJunctionOrificeInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionOrificeInputEquivalentInternalId(param), APIParamJunctionOrificeInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionOrificeInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionOrificeInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Pump inputs are resolved separately from the PumpSumOutputParams outputs above.
                Case APIParamObj.JunctionPumpInput
                    For Each param As APIParamJunctionPumpInput In [Enum].GetValues(GetType(APIParamJunctionPumpInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionPumpInputEquivalentInternalId(param), APIParamJunctionPumpInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionPumpInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionPumpInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Relief valve inputs use the same pattern.
                Case APIParamObj.JunctionReliefValveInput
                    For Each param As APIParamJunctionReliefValveInput In [Enum].GetValues(GetType(APIParamJunctionReliefValveInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionReliefValveInputEquivalentInternalId(param), APIParamJunctionReliefValveInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionReliefValveInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionReliefValveInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Screen inputs use the same pattern.
                Case APIParamObj.JunctionScreenInput
                    For Each param As APIParamJunctionScreenInput In [Enum].GetValues(GetType(APIParamJunctionScreenInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionScreenInputEquivalentInternalId(param), APIParamJunctionScreenInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionScreenInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionScreenInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Spray inputs use the same pattern.
                Case APIParamObj.JunctionSprayInput
                    For Each param As APIParamJunctionSprayInput In [Enum].GetValues(GetType(APIParamJunctionSprayInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionSprayInputEquivalentInternalId(param), APIParamJunctionSprayInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionSprayInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionSprayInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Surge tank inputs use the same pattern.
                Case APIParamObj.JunctionSurgeTankInput
                    For Each param As APIParamJunctionSurgeTankInput In [Enum].GetValues(GetType(APIParamJunctionSurgeTankInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionSurgeTankInputEquivalentInternalId(param), APIParamJunctionSurgeTankInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionSurgeTankInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionSurgeTankInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Tank inputs are resolved separately from the TankSumOutputParams outputs above.
                Case APIParamObj.JunctionTankInput
                    For Each param As APIParamJunctionTankInput In [Enum].GetValues(GetType(APIParamJunctionTankInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionTankInputEquivalentInternalId(param), APIParamJunctionTankInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionTankInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionTankInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Three-way valve inputs use the same pattern.
                Case APIParamObj.JunctionThreeWayValveInput
                    For Each param As APIParamJunctionThreeWayValveInput In [Enum].GetValues(GetType(APIParamJunctionThreeWayValveInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionThreeWayValveInputEquivalentInternalId(param), APIParamJunctionThreeWayValveInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionThreeWayValveInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionThreeWayValveInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Valve inputs are resolved separately from the ValveSumOutputParams outputs
                ' above.
                Case APIParamObj.JunctionValveInput
                    For Each param As APIParamJunctionValveInput In [Enum].GetValues(GetType(APIParamJunctionValveInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionValveInputEquivalentInternalId(param), APIParamJunctionValveInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionValveInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionValveInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Venturi inputs use the same pattern.
                Case APIParamObj.JunctionVenturiInput
                    For Each param As APIParamJunctionVenturiInput In [Enum].GetValues(GetType(APIParamJunctionVenturiInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionVenturiInputEquivalentInternalId(param), APIParamJunctionVenturiInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionVenturiInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionVenturiInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Weir inputs are the last helper-driven junction input category.
                Case APIParamObj.JunctionWeirInput
                    For Each param As APIParamJunctionWeirInput In [Enum].GetValues(GetType(APIParamJunctionWeirInput))
                        ext = New APIParamInfoExt(info, param, APIParamJunctionWeirInputEquivalentInternalId(param), APIParamJunctionWeirInputType(param))
                        ext.Name = GetChangeParamText(objtypesEnum.objtypeJct, ext.EquivalentInternalId)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamJunctionWeirInputUnitFamily(param)
                        ext.IsValidInAppContext = APIParamJunctionWeirInputIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Transient event data points use no table or helpers: every value is fixed here
                ' from AFTAPI.TransientEventNum itself.
                Case APIParamObj.TransientEventDataPoint
                    For Each param As AFTAPI.TransientEventNum In [Enum].GetValues(GetType(AFTAPI.TransientEventNum))
                        ' The enum value serves as both the member and the internal id, and the
                        ' type is always Single regardless of the member.
                        ext = New APIParamInfoExt(info, param, param, GetType(Single))
                        ' The name depends only on whether the value is zero. A value of 0 gives
                        ' "First Event", and any nonzero value, such as 1, gives "Second Event".
                        ext.Name = If(param = 0, "First Event", "Second Event")
                        ext.NameOfEnum = param.ToString
                        ' The unit family is fixed at 0, and the validity flag is forced True, so
                        ' these entries are never hidden by a table or a helper.
                        ext.UnitFamily = 0
                        ext.IsValidInAppContext = True
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Fluid properties have no mapping function: the enum value is passed as its own
                ' internal id. Name, type, unit family and validity each come from an
                ' APIParamFluidProperties helper instead of GetChangeParamText.
                Case APIParamObj.FluidProperties
                    For Each param As APIParamFluidProperties In [Enum].GetValues(GetType(APIParamFluidProperties))
                        ext = New APIParamInfoExt(info, param, param, APIParamFluidPropertiesType(param))
                        ext.Name = APIParamFluidPropertiesName(param)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamFluidPropertiesUnitFamily(param)
                        ext.IsValidInAppContext = APIParamFluidPropertiesIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Impulse sectioning follows the same self-mapped pattern, with its own name,
                ' type, unit and validity helpers.
                Case APIParamObj.ImpulseSectioning
                    For Each param As APIParamImpulseSectioning In [Enum].GetValues(GetType(APIParamImpulseSectioning))
                        ext = New APIParamInfoExt(info, param, param, APIParamImpulseSectioningType(param))
                        ext.Name = APIParamImpulseSectioningName(param)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamImpulseSectioningUnitFamily(param)
                        ext.IsValidInAppContext = APIParamImpulseSectioningIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Global results also use the enum value as the internal id and draw everything
                ' else from the APIParamGlobalResults helpers.
                Case APIParamObj.GlobalResults
                    For Each param As APIParamGlobalResults In [Enum].GetValues(GetType(APIParamGlobalResults))
                        ext = New APIParamInfoExt(info, param, param, APIParamGlobalResultsType(param))
                        ext.Name = APIParamGlobalResultsName(param)
                        ext.NameOfEnum = param.ToString
                        ext.UnitFamily = APIParamGlobalResultsUnitFamily(param)
                        ext.IsValidInAppContext = APIParamGlobalResultsIsValidInAppContext(param)
                        info.ParameterInfos.Add(ext.ParamId, ext)
                    Next
                ' Reached only by a category whose info is valid in context but which has no Case
                ' above. The exception leaves the method before this category or any earlier one
                ' is returned, so adding a valid APIParamObj member without a Case makes every
                ' call fail.
                Case Else
                    Throw New NotImplementedException()
            End Select
            ' The category is stored only after its parameters are filled. If anything in the
            ' Select throws, the partly built dictionary is discarded with the exception, and the
            ' caller never receives an incomplete result.
            infos.Add(info.ParamObj, info)
        Next
        ' Every APIParamObj value visited is present as a key: skipped categories with no entries
        ' added here, and handled categories with one entry per member of their parameter enum.
        Return infos
    End Function

End Module
