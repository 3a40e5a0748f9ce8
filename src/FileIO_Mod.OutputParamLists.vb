' Builds, for one output object type, three parallel lists of parameter IDs, unit families and
' display units, taking the parameter table, display order array and shown count from
' ComponentData and its OutputData. Design requirement types take a constraint library instead and
' give one entry per constraint set. Unlisted types add nothing. The lists come in ByRef and are
' only appended to, so entries already in them stay ahead of the new ones.
Partial Module FileIO_Mod

    ''' <summary>
    ''' Appends, in output display order, every output parameter shown for SourceObjectType: its
    ''' parameter ID, its unit family and its display units. The three lists stay parallel, so
    ''' position i in each describes the same parameter. Design requirement types list every
    ''' constraint set of their library instead. ParameterSet is the standard parameter set (0),
    ''' the only set the export callers ask for.
    ''' </summary>
    Friend Sub GetListOfOutputParams(ByVal SourceObjectType As ComponentData.objtypesEnum, ByRef ParamIDList As List(Of Integer),
                                     ByRef UnitFamilyList As List(Of Integer), ByRef UnitsList As List(Of String), ByVal ParameterSet As Integer)
        ' Params and DisplayOrder stay Nothing for the design requirement types and for any type
        ' the Select does not list; the Nothing test before the display loop relies on these
        ' starting values.
        Dim Params() As OutputParameter = Nothing
        Dim DisplayOrder() As ComponentData.OutputDisplayStruct = Nothing
        ' A shown count of 0 yields no entries even when both arrays are set.
        Dim NumShown As Integer = 0
        ' Once set, this library takes the constraint branch, which ends the method before the
        ' display order loop can run.
        Dim ConstraintLibrary As DesignRequirementMgr = Nothing

        ' OutputData supplies the display order arrays and shown counts; the parameter tables come
        ' from ComponentData itself.
        With ComponentData.OutputData
            Select Case SourceObjectType
                Case ComponentData.objtypesEnum.objtypePipe
                    Params = ComponentData.PipeOutputParams : DisplayOrder = .DisplayOrderPipe : NumShown = .NumPipeParamsUsed
                Case ComponentData.objtypesEnum.objtypePipeInternal
                    Params = ComponentData.PipeInternalParams : DisplayOrder = .DisplayOrderPipeInternal : NumShown = .NumPipeInternalParamsUsed
                Case ComponentData.objtypesEnum.objtypeSlurryOutput
                    Params = ComponentData.SlurryOutputParams : DisplayOrder = .DisplayOrderSlurry : NumShown = .NumSlurryParamsUsed
                Case ComponentData.objtypesEnum.objtypePipeHTOutput
                    Params = ComponentData.PipeHTOutputParams : DisplayOrder = .DisplayOrderPipeHT : NumShown = .NumPipeHTParamsUsed
                ' Sizing tables and pipe optimization output share one parameter table and one
                ' display order.
                Case ComponentData.objtypesEnum.objtypeSizingSizingTable, ComponentData.objtypesEnum.objtypePipeOptOutput
                    Params = ComponentData.PipeOptOutputParams : DisplayOrder = .DisplayOrderPipeOpt : NumShown = .NumPipeOptParamsUsed
                ' All three cost report kinds and added losses share the cost report table.
                Case ComponentData.objtypesEnum.objtypeCostReport, ComponentData.objtypesEnum.objtypeCostReportPipes,
                     ComponentData.objtypesEnum.objtypeCostReportJcts, ComponentData.objtypesEnum.objtypeAddLoss
                    Params = ComponentData.CostReportOutputParams : DisplayOrder = .DisplayOrderCostReport : NumShown = .NumCostReportParamsUsed
                Case ComponentData.objtypesEnum.objtypeJct
                    Params = ComponentData.JctOutputParams : DisplayOrder = .DisplayOrderJct : NumShown = .NumJctParamsUsed
                Case ComponentData.objtypesEnum.objtypePumpSummary
                    Params = ComponentData.PumpSumOutputParams : DisplayOrder = .DisplayOrderPumpSum : NumShown = .NumPumpSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeValveSummary
                    Params = ComponentData.ValveSumOutputParams : DisplayOrder = .DisplayOrderValveSum : NumShown = .NumValveSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeHexSummary
                    Params = ComponentData.HexSumOutputParams : DisplayOrder = .DisplayOrderHexSum : NumShown = .NumHexSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeTankSummary
                    Params = ComponentData.TankSumOutputParams : DisplayOrder = .DisplayOrderTankSum : NumShown = .NumTankSumParamsUsed
                ' Transient max/min output uses the same table and order as pipe transient output.
                Case ComponentData.objtypesEnum.objtypePipeTransient, ComponentData.objtypesEnum.objtypePipeTransientMaxMin
                    Params = ComponentData.PipeTransOutputParams : DisplayOrder = .DisplayOrderPipeTrans : NumShown = .NumPipeTransParamsUsed
                Case ComponentData.objtypesEnum.objtypeSlurryTransient
                    Params = ComponentData.SlurryTransOutputParams : DisplayOrder = .DisplayOrderSlurryTrans : NumShown = .NumSlurryTransParamsUsed
                Case ComponentData.objtypesEnum.objtypeJctTransient
                    Params = ComponentData.JctTransOutputParams : DisplayOrder = .DisplayOrderJctTrans : NumShown = .NumJctTransParamsUsed
                Case ComponentData.objtypesEnum.objtypePumpTransient
                    Params = ComponentData.PumpTransSumOutputParams : DisplayOrder = .DisplayOrderPumpTrans : NumShown = .NumPumpTransSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeValveTransient
                    Params = ComponentData.ValveTransSumOutputParams : DisplayOrder = .DisplayOrderValveTrans : NumShown = .NumValveTransSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeHexTransient
                    Params = ComponentData.HexTransSumOutputParams : DisplayOrder = .DisplayOrderHexTrans : NumShown = .NumHexTransSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeTankTransient
                    Params = ComponentData.TankTransSumOutputParams : DisplayOrder = .DisplayOrderTankTrans : NumShown = .NumTankTransSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeForceSet
                    Params = ComponentData.ForceSumOutputParams : DisplayOrder = .DisplayOrderForceSum : NumShown = .NumForceSumParamsUsed
                Case ComponentData.objtypesEnum.objtypeSizingPipeDesignReq
                    ConstraintLibrary = PipeConstraints
                ' Both junction design requirement types read the same constraint library.
                Case ComponentData.objtypesEnum.objtypeSizingJctDesignReq, ComponentData.objtypesEnum.objtypeSizingJunctionDesignReq
                    ConstraintLibrary = JctConstraints
                Case ComponentData.objtypesEnum.objtypeSizingPumpDesignReq
                    ConstraintLibrary = PumpConstraints
                Case ComponentData.objtypesEnum.objtypeSizingControlValveDesignReq
                    ConstraintLibrary = CVConstraints
            End Select
        End With

        ' Design requirements: one entry per constraint set, in units of the set's minimum.
        If ConstraintLibrary IsNot Nothing Then
            Dim SetUnits As String
            ' Constraint sets count from 1. A library with no sets adds nothing but still exits,
            ' so these types never reach the parameter tables.
            For ConstraintSetIndex As Integer = 1 To ConstraintLibrary.NumConstraintSets
                ' The units of the set's minimum stand for the whole set, and its unit family is
                ' looked up from that unit name.
                SetUnits = ConstraintLibrary.ConstraintSet(ConstraintSetIndex).ConstraintUnits(ComponentData.ConstraintIndexEnum.Min)
                ' The ID here is the set's position, not a parameter ID: a library with three sets
                ' gives IDs 1, 2 and 3.
                ParamIDList.Add(ConstraintSetIndex)
                UnitFamilyList.Add(GetUnitFamilyIndexFromUnitName(SetUnits))
                UnitsList.Add(SetUnits)
            Next ConstraintSetIndex
            Exit Sub
        End If

        ' Display order arrays are read from index 1 up to the shown count.
        If Params Is Nothing Or DisplayOrder Is Nothing Then Exit Sub
        ' Index 0 of the display order is never read; with a shown count of 3, entries 1, 2 and 3
        ' are added in that order.
        For DisplayIndex As Integer = 1 To NumShown
            With DisplayOrder(DisplayIndex)
                ParamIDList.Add(.ParamID)
                ' The unit family comes from the parameter's own definition, looked up by ParamID.
                UnitFamilyList.Add(Params(.ParamID).UnitType)
                ' The units come from the display order entry, so they are the units chosen for
                ' display rather than the parameter's own.
                UnitsList.Add(.OutputDisplayUnits)
            End With
        Next DisplayIndex

    End Sub

End Module
