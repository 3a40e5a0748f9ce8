' Gathers per-fluid output values (mass or mole concentration, saturation temperature, subcooling)
' for pipes and junctions, and holds several solver helpers that print legs, read pump pressures
' and reset junction pressures. GetFluidPipeJctOutputValues decides the time step and whether
' values come from a transient output file, then walks its rows through the pipe or junction
' resolver. The resolver either returns a value read from an open output file or hands back a
' solver object index. Each returned index goes to GetFluidPipeJctOutputVars, which computes the
' value from PipeObj or JctObj. GetPureFluidIR gates every fluid lookup, and the module-level
' MassFractionHolder and MoleFractionHolder buffers are shared scratch space for the mole
' conversions.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Module SolveMod

    'How can the user make a selection here and there is no way to see that selection change
    Public Sub DbgPrintLegs(Optional ByRef PrintExhustive As Boolean = False, Optional ByRef FilePrint As Boolean = False)
        'This routine is for debugging

        Dim I, LegIndex, JctIndex, PipeIndex, iNum As Integer
        Dim LegNum, JctNum As Integer
        Dim MaxPipesInLeg As Integer
        Dim LocalTag As String
        ' Assigned only when FilePrint is set, and then used by every mirrored Print or PrintLine
        ' call below.
        Dim PrintFileNumber As Integer

        Dim LegType As String

        ' Each Debug line below has a matching file write guarded by FilePrint, so legs.txt gets
        ' the same content; the file is closed at the end of the routine.
        If FilePrint Then
            'Must open file for legs
            PrintFileNumber = FreeFile()
            LocalTag = "legs.txt"
            FileOpen(PrintFileNumber, CommonFiles.BuildFilePath(LocalTag, 1, 0), OpenMode.Output)
        End If

        ' The exhaustive section prints three blocks before the summary table: the pipe list of
        ' each leg, the end junctions of each leg, and the legs at each junction.
        If PrintExhustive = True Then
            ' The longest leg is found first so one loop bound serves every leg. With legs of 3
            ' and 5 pipes, the bound is 5, and the 3-pipe leg stops early if its entry 4 is zero.
            MaxPipesInLeg = 0
            For LegIndex = 1 To NumSolverLegObjs
                If SolverLegObj(LegIndex).NumPipes > MaxPipesInLeg Then MaxPipesInLeg = SolverLegObj(LegIndex).NumPipes
            Next LegIndex

            Debug.Print("Legs= " & CStr(NumSolverLegObjs))
            Debug.Print("MaxPipesInLeg= " & CStr(MaxPipesInLeg))
            Debug.Print(" ")
            If FilePrint Then PrintLine(PrintFileNumber, "Legs= " & CStr(NumSolverLegObjs))
            If FilePrint Then PrintLine(PrintFileNumber, "MaxPipesInLeg= " & CStr(MaxPipesInLeg))
            If FilePrint Then PrintLine(PrintFileNumber, " ")

            For LegIndex = 1 To NumSolverLegObjs
                Debug.Write("Leg=" & CStr(LegIndex) & ": ")
                If FilePrint Then Print(PrintFileNumber, "Leg=" & CStr(LegIndex) & ": ")
                For PipeIndex = 1 To MaxPipesInLeg
                    ' A zero signed entry ends the leg's pipe list, so unused trailing slots are
                    ' not printed.
                    If SolverLegObj(LegIndex).PipeIndexSigned(PipeIndex) = 0 Then Exit For
                    ' Prints the pipe's user Number carrying the sign of its signed entry. A
                    ' negative entry for a pipe numbered 12 prints "-12, ".
                    Debug.Write(CStr(Math.Sign(SolverLegObj(LegIndex).PipeIndexSigned(PipeIndex)) * PipeObj(SolverLegObj(LegIndex).PipeIndex(PipeIndex)).Number) & ", ")
                    If FilePrint Then Print(PrintFileNumber, CStr(Math.Sign(SolverLegObj(LegIndex).PipeIndexSigned(PipeIndex)) * PipeObj(SolverLegObj(LegIndex).PipeIndex(PipeIndex)).Number) & ", ")
                Next PipeIndex
                Debug.Print(" ")
                If FilePrint Then PrintLine(PrintFileNumber, " ")
            Next LegIndex
            Debug.Print(" ")
            If FilePrint Then PrintLine(PrintFileNumber, " ")

            For LegIndex = 1 To NumSolverLegObjs
                Debug.Write("Leg=" & CStr(LegIndex) & ", Junctions: ")
                If FilePrint Then Print(PrintFileNumber, "Leg=" & CStr(LegIndex) & ", Junctions: ")
                ' First and last junction indexes are turned into junction Numbers for display.
                ' The summary table further down prints the raw indexes instead.
                Debug.Print(CStr(JctObj(SolverLegObj(LegIndex).FirstJctIndex).Number) & ", " & CStr(JctObj(SolverLegObj(LegIndex).LastJctIndex).Number))
                If FilePrint Then PrintLine(PrintFileNumber, CStr(JctObj(SolverLegObj(LegIndex).FirstJctIndex).Number) & ", " & CStr(JctObj(SolverLegObj(LegIndex).LastJctIndex).Number))
            Next LegIndex
            Debug.Print(" ")
            If FilePrint Then PrintLine(PrintFileNumber, " ")

            ' Only junctions with at least one leg are listed. The signed leg indexes are printed
            ' as stored, not mapped to any number.
            For JctIndex = 1 To MaxJctIndex
                With JctObj(JctIndex)
                    If .NumLegsAtJct > 0 Then
                        Debug.Write("Jct=" & CStr(.Number) & ", Legs ")
                        If FilePrint Then Print(PrintFileNumber, "Jct=" & CStr(.Number) & ", Legs ")
                        For LegIndex = 1 To .NumLegsAtJct
                            Debug.Write(CStr(.LegsAtJctSigned(LegIndex)) & ", ")
                            If FilePrint Then Print(PrintFileNumber, CStr(.LegsAtJctSigned(LegIndex)) & ", ")
                        Next LegIndex
                        Debug.Print(" ")
                        If FilePrint Then PrintLine(PrintFileNumber, " ")
                    End If
                End With
            Next JctIndex
        End If

        ' The summary table is printed whether or not PrintExhustive is set.
        Debug.Print("  Leg         Type          Flow         UpJct       DownJct")
        If FilePrint Then PrintLine(PrintFileNumber, "  Leg         Type          Flow         UpJct       DownJct")

        For LegIndex = 1 To NumSolverLegObjs
            With SolverLegObj(LegIndex)
                Debug.Print(CStr(LegIndex) & Chr(9) & CStr(.LegType) & Chr(9) & CStr(.FlowLeg) & Chr(9) & CStr(.FirstJctIndex) & Chr(9) & CStr(.LastJctIndex))
                ' The file version passes the fields as separate PrintLine arguments, so they land
                ' in print zones rather than being tab-joined like the Debug line.
                If FilePrint Then PrintLine(PrintFileNumber, LegIndex, .LegType, .FlowLeg, .FirstJctIndex, .LastJctIndex)
            End With
        Next LegIndex

        If FilePrint Then FileClose(PrintFileNumber)

    End Sub

    ''' <summary>
    ''' Reads element 1 of the output pressure array of the pipe in slot 2 of the junction's pipe
    ''' list. The flag picks static or stagnation pressure, and the result is narrowed to Single.
    ''' </summary>
    Friend Function GetPumpDischargePressure(ByVal jct As Integer, Optional ByVal ReturnStaticPressure As Boolean = False) As Single
        If ReturnStaticPressure Then
            GetPumpDischargePressure = CSng(PipeObj(JctObj(jct).PipeIndex(2)).OutputPressureStatic(1))
        Else
            GetPumpDischargePressure = CSng(PipeObj(JctObj(jct).PipeIndex(2)).OutputPressureStag(1))
        End If
    End Function

    ''' <summary>
    ''' Resolves one output row for a junction. On return, a positive JctIndex tells the caller to
    ''' compute the value from solver objects, with TransValue set to 0. A JctIndex of 0 means
    ''' TransValue already holds the answer, either from an output file or as flag value 3. When
    ''' Index is -1, OutputRow is a row of the MSJctOutput list; otherwise it is the junction index
    ''' itself.
    ''' </summary>
    Private Sub GetFluidJctIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Long, ByRef OutType As Integer, ByRef FluidIndex As Integer, ByRef TimeStep As Long, ByRef GetDataFromTransientFile As Boolean, ByRef JctIndex As Integer, ByRef TransValue As Double)
        Dim MSOutFileIndex As Integer
        Dim FluidIR As Long

        'Will call special flow string

        If Index = -1 Then
            ' In list mode, the junction comes from the list row. The file index comes from the
            ' scenario that row belongs to, and it is used as is, because the file-choice block
            ' below runs only when Index is not negative.
            JctIndex = MSJctOutput(OutputRow)
            MSOutFileIndex = MSOutputTransFileIndex(MSJctOutput.MSOutScenIndex(OutputRow))
        Else
            JctIndex = OutputRow  'This should always be positive
        End If

        FluidIR = GetPureFluidIR(FluidIndex)

        ' A non-positive IR means the fluid is not available, so the index is forced to 0 and the
        ' row falls through to the flag value 3 branch.
        If FluidIR <= 0 Then JctIndex = 0

        'If the fluid is not present don't get fluid related output

        If JctIndex > 0 Then
            If GetDataFromTransientFile Then
                ' Outside list mode, the file is picked by fallback. The current scenario's file
                ' is used if it is open, else the main TransOutFile (index 0) if that is open,
                ' else -1 for no file. Example: scenario file 2 is closed and TransOutFile is
                ' open, so the index goes 2, then 0, and TransOutFile is read.
                If Not Index < 0 Then
                    'Get specific index
                    MSOutFileIndex = GetCurrentScenarioTransOutFileIndex()
                    If MSOutFileIndex > 0 Then
                        If MSOutputTransFile(MSOutFileIndex).FileIsOpen Then
                            'Continue on
                        Else
                            MSOutFileIndex = 0
                        End If
                    End If

                    If MSOutFileIndex = 0 Then
                        If TransOutFile.FileIsOpen Then
                            'Continue on
                        Else
                            MSOutFileIndex = -1
                        End If
                    End If
                End If

                ' Dispatch on the file index: 0 reads the main transient file, a positive value
                ' reads that scenario file, and a negative value yields flag value 3. FluidIR is
                ' passed so the read is for this fluid.
                If MSOutFileIndex = 0 Then
                    TransValue = TransOutFile.GetSingleValue(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo, JctIndex, OutType, 0, TimeStep, "None", True, FluidIR)
                ElseIf MSOutFileIndex > 0 Then
                    TransValue = MSOutputTransFile(MSOutFileIndex).GetSingleValue(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo, JctIndex, OutType, 0, TimeStep, "None", True, FluidIR)
                Else
                    TransValue = GetSpecialOutputFlags(3, False)
                End If
                ' Cleared so the caller takes TransValue and does not also look up a solver value.
                JctIndex = 0
            Else
                TransValue = 0	 'This is to trigger getting information from solver array
                ' The solver path returns the object index that the MSJctOutput row maps to in the
                ' current scenario.
                JctIndex = MSJctOutput.CurrentScenarioObjIndex(OutputRow)
            End If
        Else
            TransValue = GetSpecialOutputFlags(3, False)
            JctIndex = 0
        End If

    End Sub

    ''' <summary>
    ''' Pipe counterpart of the junction resolver, with the same return contract and file-fallback
    ''' rules. It uses MSPipeOutput and the fluid pipe record type.
    ''' </summary>
    Private Sub GetFluidPipeIndexOrValueFromOutFile(ByRef Index As Integer, ByRef OutputRow As Long, ByRef OutType As Integer, ByRef FluidIndex As Integer, ByRef TimeStep As Long, ByRef GetDataFromTransientFile As Boolean, ByRef PipeIndex As Integer, ByRef TransValue As Double)
        Dim MSOutFileIndex As Integer
        Dim FluidIR As Long

        'Will call special flow string

        If Index = -1 Then
            PipeIndex = MSPipeOutput(OutputRow)
            ' The list-mode file index is used without the open checks below, which run only when
            ' Index is not negative.
            MSOutFileIndex = MSOutputTransFileIndex(MSPipeOutput.MSOutScenIndex(OutputRow))
        Else
            PipeIndex = OutputRow  'This should always be positive
        End If

        FluidIR = GetPureFluidIR(FluidIndex)

        If FluidIR <= 0 Then PipeIndex = 0

        'If the fluid is not present don't get fluid related output

        If PipeIndex > 0 Then
            If GetDataFromTransientFile Then
                ' Same fallback order as for junctions: the current scenario file, then the main
                ' transient file, then -1 for none.
                If Not Index < 0 Then
                    'Get specific index
                    MSOutFileIndex = GetCurrentScenarioTransOutFileIndex()
                    If MSOutFileIndex > 0 Then
                        If MSOutputTransFile(MSOutFileIndex).FileIsOpen Then
                            'Continue on
                        Else
                            MSOutFileIndex = 0
                        End If
                    End If

                    If MSOutFileIndex = 0 Then
                        If TransOutFile.FileIsOpen Then
                            'Continue on
                        Else
                            MSOutFileIndex = -1
                        End If
                    End If
                End If

                ' 0 reads the main file, a positive value reads the scenario file, and a negative
                ' value yields flag value 3.
                If MSOutFileIndex = 0 Then
                    TransValue = TransOutFile.GetSingleValue(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo, PipeIndex, OutType, 0, TimeStep, "None", True, FluidIR)
                ElseIf MSOutFileIndex > 0 Then
                    TransValue = MSOutputTransFile(MSOutFileIndex).GetSingleValue(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo, PipeIndex, OutType, 0, TimeStep, "None", True, FluidIR)
                Else
                    TransValue = GetSpecialOutputFlags(3, False)
                End If
                PipeIndex = 0
            Else
                TransValue = 0	 'This is to trigger getting information from solver array
                ' A positive pipe index returned here sends the caller to
                ' GetFluidPipeJctOutputVars for this one pipe.
                PipeIndex = MSPipeOutput.CurrentScenarioObjIndex(OutputRow)
            End If
        Else
            TransValue = GetSpecialOutputFlags(3, False)
            PipeIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Public entry point; it fills TempArray at positions StartPoint..EndPoint. Those positions
    ''' are list rows when Index is -1, and object indexes otherwise. TempArray is an array
    ''' reference, so writes are seen by the caller even though it is passed ByVal. Combinations of
    ''' ObjectType and ParamID not handled below leave TempArray untouched.
    ''' </summary>
    Friend Sub GetFluidPipeJctOutputValues(ByVal TempArray() As Double, ByVal ObjectType As GlobalDeclarations.TransObjTypeEnum, ByVal ParamID As Integer, ByVal FluidIndex As Integer, ByVal Index As Integer, Optional ByVal TimeStep As Long = -1, Optional ByVal UseOutputFile As Boolean = False)
        Dim StartPoint, EndPoint As Integer
        Dim I As Long
        Dim ArrayDim, Count As Integer
        Dim Value As Double
        Dim ObjIndexFromOutFile As Integer
        Dim GetDataFromTransientFile As Boolean
        Dim FluidIR As Long

        GetDataFromTransientFile = UseOutputFile

        ' In steady analysis, only list mode (Index -1) can read a file: time step 0 when
        ' UseOutputFile is set, else -1 for the solver. Any other Index always uses the solver.
        If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeSteady Then
            If Index = -1 Then
                If UseOutputFile Then
                    TimeStep = 0
                Else
                    TimeStep = -1
                End If
            Else
                GetDataFromTransientFile = False
                TimeStep = -1
            End If
        Else
            ' In transient analysis, a file request with no step uses the step shown in the output
            ' form. Any non-negative step forces a file read even when UseOutputFile is False; for
            ' example, TimeStep 5 with UseOutputFile False still reads the file.
            If TimeStep = -1 And GetDataFromTransientFile Then
                TimeStep = FORMOutput.CurrentStep
            End If

            If TimeStep >= 0 Then
                GetDataFromTransientFile = True
            End If
        End If

        ' The global UseOutputFileOnly overrides all of the above and forces file reads.
        If UseOutputFileOnly = True Then GetDataFromTransientFile = True

        ' Index selects the range. A positive Index means just that object. -1 means every row of
        ' the scenario output list. 0 or below -1 means every object up to the maximum index. For
        ' an unhandled ObjectType, EndPoint stays 0 and the loops below do not run.
        If Index > 0 Then
            'This is simple,
            StartPoint = Index
            EndPoint = Index
        ElseIf Index = -1 Then
            'This list is from the output file.  
            StartPoint = 1
            Select Case ObjectType
                Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo
                    EndPoint = MSPipeOutput.NumItems
                Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo
                    EndPoint = MSJctOutput.NumItems
                Case Else
                    'Not a valid selection
            End Select
        Else
            'Default is
            StartPoint = 1
            Select Case ObjectType
                Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo
                    EndPoint = MaxPipeIndex
                Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo
                    EndPoint = MaxJctIndex
                Case Else
                    'Not a valid selection
            End Select
        End If

        ' ArrayDim sizes the scratch SolverArray so it can be addressed by object index from 0 to
        ' the maximum index.
        Select Case ObjectType
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo
                ArrayDim = MaxPipeIndex
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo
                ArrayDim = MaxJctIndex
            Case Else
        End Select

        Select Case ObjectType
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo
                Select Case ParamID
                    Case PipeOutputTypeEnum.PipeOutputType_ConcentrationMassBased, PipeOutputTypeEnum.PipeOutputType_ConcentrationMoleBased
                        'Mole fraction coming in
                        Dim SolverArray(ArrayDim) As Double
                        ' Each row is resolved, then either computed for its single object or
                        ' taken from the file. Example: list row 3 maps to pipe 17,
                        ' SolverArray(17) is filled, and its value is stored in TempArray(3).
                        For I = StartPoint To EndPoint
                            Call GetFluidPipeIndexOrValueFromOutFile(Index, I, ParamID, FluidIndex, TimeStep, GetDataFromTransientFile, ObjIndexFromOutFile, Value)
                            If ObjIndexFromOutFile > 0 Then
                                'Solver array
                                Call GetFluidPipeJctOutputVars(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo, ParamID, FluidIndex, ObjIndexFromOutFile, SolverArray)
                                TempArray(I) = SolverArray(ObjIndexFromOutFile)
                            Else
                                'Value from transient file
                                TempArray(I) = Value
                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_StaticSaturationTemperature, PipeOutputTypeEnum.PipeOutputType_StagnationSaturationTemperature
                        ' Same row loop as the concentration case. ParamID is passed through
                        ' unchanged, so GetFluidPipeJctOutputVars picks the static or stagnation
                        ' saturation branch.
                        Dim SolverArray(ArrayDim) As Double
                        For I = StartPoint To EndPoint
                            Call GetFluidPipeIndexOrValueFromOutFile(Index, I, ParamID, FluidIndex, TimeStep, GetDataFromTransientFile, ObjIndexFromOutFile, Value)
                            If ObjIndexFromOutFile > 0 Then
                                'Solver array
                                Call GetFluidPipeJctOutputVars(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo, ParamID, FluidIndex, ObjIndexFromOutFile, SolverArray)
                                TempArray(I) = SolverArray(ObjIndexFromOutFile)
                            Else
                                'Value from transient file
                                TempArray(I) = Value

                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_StaticSubCooling, PipeOutputTypeEnum.PipeOutputType_StagnationSubCooling
                        ' Same row loop again; subcooling also falls back to flag value 3 from the
                        ' resolver when the fluid is not available.
                        Dim SolverArray(ArrayDim) As Double
                        For I = StartPoint To EndPoint
                            Call GetFluidPipeIndexOrValueFromOutFile(Index, I, ParamID, FluidIndex, TimeStep, GetDataFromTransientFile, ObjIndexFromOutFile, Value)
                            If ObjIndexFromOutFile > 0 Then
                                'Solver array
                                Call GetFluidPipeJctOutputVars(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo, ParamID, FluidIndex, ObjIndexFromOutFile, SolverArray)
                                TempArray(I) = SolverArray(ObjIndexFromOutFile)
                            Else
                                'Value from transient file
                                TempArray(I) = Value
                            End If

                        Next I
                End Select
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo
                Select Case ParamID
                    ' Junctions support only the two concentration outputs here; other ParamIDs
                    ' leave TempArray unchanged.
                    Case JctOutputTypeEnum.JctOutputType_ConcentrationMassBased, JctOutputTypeEnum.JctOutputType_ConcentrationMoleBased
                        'Mole fraction coming in
                        Dim SolverArray(ArrayDim) As Double
                        For I = StartPoint To EndPoint
                            Call GetFluidJctIndexOrValueFromOutFile(Index, I, ParamID, FluidIndex, TimeStep, GetDataFromTransientFile, ObjIndexFromOutFile, Value)
                            If ObjIndexFromOutFile > 0 Then
                                'Solver array
                                Call GetFluidPipeJctOutputVars(CodeBase.GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo, ParamID, FluidIndex, ObjIndexFromOutFile, SolverArray)
                                TempArray(I) = SolverArray(ObjIndexFromOutFile)
                            Else
                                'Value from transient file
                                TempArray(I) = Value
                            End If
                        Next I
                    Case Else
                        'Not allowed this is for pipe ID only  Maybe
                End Select
            Case Else
                'Not allowed this is for pipe and juncton only
        End Select
    End Sub

    ''' <summary>
    ''' Fills TempArray by object index, for every object when ObjIndex is 0, or for just that slot
    ''' otherwise. An object whose ModelStatus is not 0 gets flag value 4 instead of a computed
    ''' value.
    ''' </summary>
    Friend Sub GetFluidPipeJctOutputVars(ByVal ObjectType As GlobalDeclarations.TransObjTypeEnum, ByVal ParamID As Integer, ByVal FluidIndex As Integer, ByVal ObjIndex As Integer, ByVal TempArray() As Double)
        Dim StartPoint, EndPoint As Integer
        Dim I, J As Integer
        Dim Value As Double

        If ObjIndex = 0 Then
            StartPoint = 1
            Select Case ObjectType
                Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo
                    EndPoint = MaxPipeIndex
                Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo
                    EndPoint = MaxJctIndex
                Case Else
                    'Error
            End Select
        Else
            StartPoint = ObjIndex
            EndPoint = ObjIndex
        End If

        Select Case ObjectType
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidPipeInfo
                Select Case ParamID
                    Case PipeOutputTypeEnum.PipeOutputType_ConcentrationMassBased
                        For I = StartPoint To EndPoint
                            If PipeObj(I).ModelStatus = 0 Then
                                ' OutputConc is indexed by pure fluid, and its entry for
                                ' FluidIndex is returned directly as the mass-based concentration.
                                TempArray(I) = PipeObj(I).OutputConc(FluidIndex)
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_ConcentrationMoleBased
                        'Mole fraction coming in
                        For I = StartPoint To EndPoint
                            If PipeObj(I).ModelStatus = 0 Then
                                ' All fluids' mass fractions are copied into the shared
                                ' MassFractionHolder, converted with SwitchMixtureFraction mode 1
                                ' into MoleFractionHolder, and the entry for FluidIndex is taken.
                                ' Both buffers are overwritten for every object.
                                For J = 1 To NumberOfPureFluids
                                    MassFractionHolder(J) = PipeObj(I).OutputConc(J)
                                Next J
                                SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)
                                TempArray(I) = MoleFractionHolder(FluidIndex)
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_StaticSaturationTemperature
                        For I = StartPoint To EndPoint
                            If PipeObj(I).ModelStatus = 0 Then
                                ' The third argument picks the pressure basis: 1 for the static
                                ' case here, and 2 in the stagnation case below. A non-positive
                                ' result is replaced by flag value 3.
                                TempArray(I) = GetSaturationTemperature(I, FluidIndex, 1, Value)
                                If TempArray(I) <= 0 Then TempArray(I) = GetSpecialOutputFlags(3, False)
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_StagnationSaturationTemperature
                        For I = StartPoint To EndPoint
                            If PipeObj(I).ModelStatus = 0 Then
                                TempArray(I) = GetSaturationTemperature(I, FluidIndex, 2, Value)
                                If TempArray(I) <= 0 Then TempArray(I) = GetSpecialOutputFlags(3, False)
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_StaticSubCooling
                        For I = StartPoint To EndPoint
                            If PipeObj(I).ModelStatus = 0 Then
                                TempArray(I) = GetSaturationTemperature(I, FluidIndex, 1, Value)
                                ' Subcooling is the pipe temperature minus the saturation
                                ' temperature. It is computed only when the saturation temperature
                                ' is positive and above the value returned by
                                ' GetSpecialOutputFlags(0, True). Example: a temperature of 300
                                ' and a saturation temperature of 290 give 10.
                                If TempArray(I) > GetSpecialOutputFlags(0, True) And TempArray(I) > 0 Then
                                    TempArray(I) = PipeObj(I).OutputTemperatureStatic(1) - TempArray(I)
                                Else
                                    TempArray(I) = GetSpecialOutputFlags(3, False)
                                End If
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case PipeOutputTypeEnum.PipeOutputType_StagnationSubCooling
                        For I = StartPoint To EndPoint
                            If PipeObj(I).ModelStatus = 0 Then
                                TempArray(I) = GetSaturationTemperature(I, FluidIndex, 2, Value)
                                If TempArray(I) > GetSpecialOutputFlags(0, True) And TempArray(I) > 0 Then
                                    ' The stagnation case subtracts the saturation temperature
                                    ' from element 2 of OutputTemperatureStatic.
                                    TempArray(I) = PipeObj(I).OutputTemperatureStatic(2) - TempArray(I)
                                Else
                                    TempArray(I) = GetSpecialOutputFlags(3, False)
                                End If
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case Else
                        'Square post and Flow against error code
                End Select
            Case GlobalDeclarations.TransObjTypeEnum.TransObjTypeFluidJctInfo
                Select Case ParamID
                    Case JctOutputTypeEnum.JctOutputType_ConcentrationMassBased
                        For I = StartPoint To EndPoint
                            If JctObj(I).ModelStatus = 0 Then
                                TempArray(I) = JctObj(I).OutputConc(FluidIndex)
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case JctOutputTypeEnum.JctOutputType_ConcentrationMoleBased
                        'Mole fraction coming in
                        For I = StartPoint To EndPoint
                            ' Same mass-to-mole conversion as for pipes, using the junction's
                            ' OutputConc and the same shared buffers.
                            If JctObj(I).ModelStatus = 0 Then
                                For J = 1 To NumberOfPureFluids
                                    MassFractionHolder(J) = JctObj(I).OutputConc(J)
                                Next J
                                SwitchMixtureFraction(1, MassFractionHolder, MoleFractionHolder)
                                TempArray(I) = MoleFractionHolder(FluidIndex)
                            Else
                                TempArray(I) = GetSpecialOutputFlags(4, False)
                            End If
                        Next I
                    Case Else
                        'Square post and Flow against error code
                End Select
            Case Else
                'Not allowed this is for pipe and juncton only
        End Select

    End Sub

    ''' <summary>
    ''' Returns the stored PureFluidIR entry only for the two listed database sources and a fluid
    ''' index between 1 and NumberOfPureFluids. Every other case returns -1, which the resolvers
    ''' treat as the fluid not being available.
    ''' </summary>
    Friend Function GetPureFluidIR(ByRef FluidIndex As Integer) As Long
        'We have no need for people to be in 4 unless they are testing something, so DO NOT return 4

        GetPureFluidIR = -1
        Select Case SystemData.DatabaseSource
            Case GlobalDeclarations.dbTypeEnum.dbTypeEPANET, GlobalDeclarations.dbTypeEnum.dbTypeFULLRULES
                If FluidIndex > 0 And FluidIndex <= NumberOfPureFluids Then
                    'Good
                    GetPureFluidIR = PureFluidIR(FluidIndex)
                Else
                    GetPureFluidIR = -1
                    'Bad
                End If
            Case Else
                'Oh well guess we don't get them
                GetPureFluidIR = -1
        End Select
    End Function

    Private Function PumpKnownFlowHTExists() As Boolean

        ' Always returns False, whatever the junction state.
        Return False

    End Function
    ''' <summary>
    ''' Only the leg holding the junction's first pipe is checked. The function returns 0 when that
    ''' leg is closed and -1 otherwise; -1 is the Integer form of True, and the initial True
    ''' assignment is always overwritten.
    ''' </summary>
    Public Function PumpIsFlowing(ByRef JctIndex As Integer) As Integer
        Dim LegIndex As Integer
        Dim IsFlowing As Integer

        'Default
        PumpIsFlowing = True

        With JctObj(JctIndex)
            'Only have to look at one pipe to see if the pump is flowing
            LegIndex = PipeObj(.PipeIndex(1)).PipeInWhichLeg
            If SolverLegObj(LegIndex).LegType = CodeBase.SolverLegObject.legtypeEnum.legtypeClosed Then
                'The pump is not flowing
                PumpIsFlowing = 0
            Else
                PumpIsFlowing = -1
            End If
        End With

    End Function
    ''' <summary>
    ''' Log-mean temperature with end differences dT1 = Tamb - Tout and dT2 = Tamb - Tin, giving
    ''' Tamb - (dT1 - dT2) / ln(dT1 / dT2). Example: Tamb 100, Tin 20 and Tout 60 give dT1 40 and
    ''' dT2 80, so the result is 100 - 57.7 = 42.3.
    ''' </summary>
    Friend Function GetLogMeanTemperature(ByRef T_In As Double, ByRef T_Out As Double, ByRef T_Amb_Local As Double) As Double
        Dim T_end1 As Double
        Dim T_end2 As Double

        T_end1 = T_Amb_Local - T_Out
        T_end2 = T_Amb_Local - T_In

        ' The guard excludes a zero difference, differences of opposite sign (which would give the
        ' log a negative argument) and equal differences (ln 1 = 0 would divide by zero). Any of
        ' these returns T_In.
        If Not T_end1 = 0 And Not T_end2 = 0 And T_end1 * T_end2 > 0 And Not T_end1 = T_end2 Then
            GetLogMeanTemperature = T_Amb_Local - (T_end1 - T_end2) / (Math.Log(T_end1 / T_end2))
        Else
            GetLogMeanTemperature = T_In
        End If

    End Function
    Public Sub ResetRefPressures()
        Dim LegIndex, I, RefJctIndex, JctIndex As Integer
        Dim FoundRefPress As Boolean

        ' Only closed legs are examined. Their junction lists are 0-based, running from 0 to
        ' NumJcts - 1.
        For LegIndex = 1 To NumSolverLegObjs
            With SolverLegObj(LegIndex)
                If .LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                    'Look through the legs at closed loops Jcts for reference pressure
                    FoundRefPress = False
                    For I = 0 To .NumJcts - 1
                        ' Once any junction in the leg has ModelStatus 5, every VT and JP junction
                        ' in that leg gets its stagnation pressure reset.
                        If JctObj(.JctIndex(I)).ModelStatus = 5 Then FoundRefPress = True

                        If FoundRefPress Then
                            For RefJctIndex = 0 To .NumJcts - 1
                                JctIndex = .JctIndex(RefJctIndex)
                                ' VT junctions take the tank surface solver pressure and JP
                                ' junctions take their known solver pressure; other junction types
                                ' keep their value.
                                Select Case JctObj(JctIndex).JctType
                                    Case CodeBase.JunctionCommon.JunctionType.VT
                                        JctObj(JctIndex).OutputPressureStag = JctObj(JctIndex).JTank.SurfacePressureSolver
                                    Case CodeBase.JunctionCommon.JunctionType.JP
                                        JctObj(JctIndex).OutputPressureStag = JctObj(JctIndex).JPresKnown.PressureSolver

                                    Case Else
                                        'Nothing
                                End Select
                            Next RefJctIndex

                            ' Leaves the scan after the first match, so each closed leg is reset
                            ' at most once.
                            Exit For
                        End If

                    Next I
                End If
            End With
        Next LegIndex

    End Sub

    Public Sub ResetControlledDischargePressureJcts()
        Dim JctIndex, PipeIndex As Integer
        Dim InletPressure As Single

        ' The ElseIf order matters, because a junction can match more than one test and only the
        ' first matching branch sets its pressure.
        For JctIndex = 1 To MaxJctIndex
            If JctIsPRV(JctIndex) Then
                'Has to be done first since PRV's are pumps, just like PCV's
                If JctObj(JctIndex).JControlValve.OverrideState = cvoverrideStateEnum.cvoverrideStateNormal Then
                    JctObj(JctIndex).OutputPressureStag = JctObj(JctIndex).JControlValve.PrSet
                Else
                    JctObj(JctIndex).OutputPressureStag = JctObj(JctIndex).JControlValve.OverrideControlSolver
                End If
            ElseIf JctIsControlDischargePressurePump(JctIndex) Then
                ' A non-submerged pump reads the pipe in slot 2 and a submerged pump reads the
                ' pipe in slot 1. The dynamic pressure in that pipe at its current flow is passed
                ' to PumpControlPressure as the inlet pressure.
                If Not JctObj(JctIndex).JPump.SubmergedPump Then
                    PipeIndex = JctObj(JctIndex).PipeIndex(2)
                Else
                    PipeIndex = JctObj(JctIndex).PipeIndex(1)
                End If
                InletPressure = CSng(DynPressureInPipe_Arrow(JctIndex, PipeIndex, PipeObj(PipeIndex).OutputFlowPipe, False, False))
                JctObj(JctIndex).OutputPressureStag = JctObj(JctIndex).JPump.PumpControlPressure(InletPressure)
            ElseIf ReliefValveType(JctIndex) = 3 And JctObj(JctIndex).NumOpenLegsAtJct = 1 Then
                'Closed relief valve, basically a dead end.  Set the pressure to the os not allowed flow direction
                With JctObj(JctIndex).JReliefValve
                    PipeIndex = JctObj(JctIndex).PipeIndex(1)
                    ' For a positive crack pressure, the back pressure head (converted to feet)
                    ' minus the junction elevation is turned into pressure and ambient pressure at
                    ' that elevation is added. For a differential one, the back pressure is only
                    ' unit-converted. Any other crack type leaves the pressure unchanged.
                    Select Case .CrackPressureType
                        Case JunctionOps.ReliefValvePressureTypeEnum.rvprPositivePressure
                            'Relief pressure is the back pressure head above the Jct elevation as pressure + ambient pressure at the elevation of the JCT
                            JctObj(JctIndex).OutputPressureStag = HToP(PipeIndex, G, True, False) * (Convert_To_Feet(.BackPressureUnits) * .BackPressure - JctObj(JctIndex).JctElevation(1)) + GetPAmbientAt(GlobalDeclarations.PressureAmbientLocationEnum.UseElevation, 0, 0, JctObj(JctIndex).JctElevation(1), 0)
                        Case JunctionOps.ReliefValvePressureTypeEnum.rvprDifferential
                            JctObj(JctIndex).OutputPressureStag = ConvertPressure(.BackPressure, .BackPressureUnits, "", -1)
                    End Select
                End With
            ElseIf JctObj(JctIndex).JctType = JunctionCommon.JunctionType.BB And JctObj(JctIndex).NumOpenLegsAtJct > 1 Then
                ' A BB junction with more than one open leg copies element 2 of the upstream
                ' pipe's stagnation pressure. When no upstream pipe is found (index 0), the
                ' junction is skipped.
                PipeIndex = JctObj(JctIndex).GetUpstreamPipeIndex(True)
                If PipeIndex = 0 Then
                    Continue For
                Else
                    JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(2)

                End If

            End If
        Next JctIndex

    End Sub
    ''' <summary>
    ''' Returns 0 for any arguments.
    ''' </summary>
    Private Function FindKFactorSwingCheckValve(ByRef JctIndex As Integer, ByRef LossType As Integer, ByRef mdot As Double, ByRef PipeIndex As Integer, Optional ByRef PipeAreaForLoss As Single = -1) As Double

        '###PRE_DP_CV_Per_Valve_Swing
        Return 0
    End Function
    ''' <summary>
    ''' Returns 0 for any arguments.
    ''' </summary>
    Private Function FindKFactorTranslatingCheckValve(ByRef JctIndex As Integer, ByRef LossType As Integer, ByRef mdot As Double, ByRef PipeIndex As Integer, Optional ByRef PipeAreaForLoss As Single = -1) As Double

        '###PRE_DP_CV_Per_Valve_Translating
        Return 0
    End Function
End Module
