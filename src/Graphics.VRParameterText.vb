Partial Module Graphics

    ''' <summary>
    ''' Writes the label text of every pipe and junction on the Visual Report diagram for the
    ''' current image (VisualOutput.CurrentVRImage: 0 input, 1 steady output, 2 transient output)
    ''' at TimeStep, then places the title block. The values of the selected parameters are
    ''' gathered per group (pipe, heat transfer, slurry, sizing, design requirements and force
    ''' sets for pipes; junction, pump, valve, heat exchanger, tank and design requirements for
    ''' junctions) and MakeAllVRLabels turns them into the labels. Pipe labels are coloured by the
    ''' colour map when bit 2 of VRColorMapOptions is set and the image has a colour map.
    ''' SetupOutput is the DisplayVisualReport argument the call comes from.
    ''' </summary>
    Friend Sub PlaceVRParameterValueTextOnDiagram(ByRef SetupOutput As Boolean, ByRef TimeStep As Integer, Optional ByVal CallFromRun As Boolean = True)

        If EXE_Mode Then On Error Resume Next

        Dim Image As Integer = VisualOutput.CurrentVRImage
        Dim Transient As Boolean = (Image = 2)
        Dim ScaleRatio As Single = 1
        Dim UseColor As Integer = 0
        If GetBit(2, VisualOutput.VRColorMapOptions) = 1 And VisualOutput.VRColorMaps(Image) > 0 Then UseColor = -1

        Dim PipeLists As New List(Of Dictionary(Of Integer, Dictionary(Of Integer, String)))
        Dim ForceListIndex As Integer = -1
        If Transient Then
            PipeLists.Add(GetAllSelectedPipeVRParamValues(objtypesEnum.objtypePipeTransient, OutputParamGroupEnum.paramGroupPipeTransient, TimeStep))
        Else
            PipeLists.Add(GetAllSelectedPipeVRParamValues(objtypesEnum.objtypePipe, OutputParamGroupEnum.paramGroupPipe, TimeStep))
            PipeLists.Add(GetAllSelectedPipeVRParamValues(objtypesEnum.objtypePipeHTOutput, OutputParamGroupEnum.paramGroupPipeHT, TimeStep))
            PipeLists.Add(GetAllSelectedPipeVRParamValues(objtypesEnum.objtypeSlurryOutput, OutputParamGroupEnum.paramGroupSlurry, TimeStep))
            PipeLists.Add(GetAllSelectedPipeVRParamValues(objtypesEnum.objtypePipeOptOutput, OutputParamGroupEnum.paramGroupPipeSizing, TimeStep))
            PipeLists.Add(GetAllSelectedVRDesignRequirementValues(Optimization_Mod.DesignRequirementTypeEnum.DesReqsPipes))
        End If
        ' Force sets are split per set by MakeAllVRLabels, so their position in the list is passed.
        Dim ForceValues As Dictionary(Of Integer, Dictionary(Of Integer, String)) = GetAllSelectedForceVRParamValues(TimeStep)
        If ForceValues IsNot Nothing Then
            ForceListIndex = PipeLists.Count
            PipeLists.Add(ForceValues)
        End If
        PipeLists.RemoveAll(Function(d) d Is Nothing)

        Dim JctLists As New List(Of Dictionary(Of Integer, Dictionary(Of Integer, String)))
        If Transient Then
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeJctTransient, OutputParamGroupEnum.paramGroupJctTransient, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypePumpTransient, OutputParamGroupEnum.paramGroupPmpTransient, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeValveTransient, OutputParamGroupEnum.paramGroupValveTransient, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeHexTransient, OutputParamGroupEnum.paramGroupHexTransient, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeTankTransient, OutputParamGroupEnum.paramGroupTankTransient, TimeStep, CallFromRun))
        Else
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeJct, OutputParamGroupEnum.paramGroupJct, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypePumpSummary, OutputParamGroupEnum.paramGroupPmpSmry, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeValveSummary, OutputParamGroupEnum.paramGroupValveSmry, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeHexSummary, OutputParamGroupEnum.paramGroupHexSmry, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedJunctionVRParamValues(objtypesEnum.objtypeTankSummary, OutputParamGroupEnum.paramGroupTankSmry, TimeStep, CallFromRun))
            JctLists.Add(GetAllSelectedVRDesignRequirementValues(Optimization_Mod.DesignRequirementTypeEnum.DesReqsJcts))
            JctLists.Add(GetAllSelectedVRDesignRequirementValues(Optimization_Mod.DesignRequirementTypeEnum.DesReqsPmps))
            JctLists.Add(GetAllSelectedVRDesignRequirementValues(Optimization_Mod.DesignRequirementTypeEnum.DesReqsValves))
        End If
        JctLists.RemoveAll(Function(d) d Is Nothing)

        MakeAllVRLabels(True, ScaleRatio, UseColor, PipeLists, ForceListIndex)
        MakeAllVRLabels(False, ScaleRatio, UseColor, JctLists)

        PlaceVRTitleTextOnDiagram()

    End Sub

    ''' <summary>
    ''' True when the Visual Report is set to show text for the object: its number, name or
    ''' output data (ShowOnVR bits 1, 2 and 4). A negative ObjIndex is pipe -ObjIndex, a positive
    ''' one junction ObjIndex.
    ''' </summary>
    Friend Function DispVRObjText(ByVal ObjIndex As Integer) As Boolean
        Dim ShowBits As Integer
        If ObjIndex < 0 Then
            ShowBits = PipeObj(-ObjIndex).ShowOnVR
        Else
            ShowBits = JctObj(ObjIndex).ShowOnVR
        End If
        Return GetBit(1, ShowBits) = 1 Or GetBit(2, ShowBits) = 1 Or GetBit(4, ShowBits) = 1
    End Function

    ''' <summary>
    ''' Units in which input parameter InType of junction JctIndex is shown on the Visual Report.
    ''' "None" means the junction has no value for it (no such junction), "" that the parameter
    ''' has no units; otherwise the units GetJctInUnits gives for the parameter.
    ''' </summary>
    Friend Function ChkInUnits(ByVal JctIndex As Integer, ByVal InType As Integer) As String
        If JctIndex < 1 Or JctIndex > MaxJctIndex Then Return "None"
        If Not ComponentData.JctOutputParams(InType).UsesUnits Then Return ""
        Return GetJctInUnits(InType)
    End Function

End Module
