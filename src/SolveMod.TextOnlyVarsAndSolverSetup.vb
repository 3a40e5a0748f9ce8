' Builds the text-only columns of the pump and heat exchanger summary tables, and prepares solver
' state before a run. The pump and heat exchanger routines share one pattern: pick a row range
' from Index, find each row's junction through an output-file lookup, then write name, count,
' model or type text, or an NA marker. Other routines find topping junction slots, test during
' presolve whether a junction is cut off from every boundary, and print leg details for debugging.
' Setup runs fluid and limit configuration first, then per-junction and per-pipe setup.
' Friction-factor constants are computed once per distinct pipe geometry and fluid, then copied to
' matching pipes.
Option Compare Text
Partial Module SolveMod

#Region " Module Level "
#End Region

#Region " Private Module Variables "
#End Region

#Region " Public Solver Module Variables "
#End Region

#Region " Private Transient Module Variables "
#End Region

#Region " Transient Routines "
#End Region

#Region " Multi-run Summary File Variables "

    'These variables store information found in the Output File (.out) to be put into a multi-scenario summary sump or hex file

#End Region
#Region " Multi-Run Summary Files "

    'Routines for multi-run Summary files are in the file SolverMultiSummaryMod.vb

#End Region

    ''' <summary>
    ''' Fills TempStrArray(StartItemIndex..LastItemIndex) with the text for one pump summary column.
    ''' A positive Index fills only that row, -1 fills rows 1 to MSPumpSumOutput.NumItems, and any
    ''' other value fills rows 1 to NumDataObjs. The array must reach at least LastItemIndex. For
    ''' each row the junction comes from GetPumpSumJctIndexOrValueFromOutFile; a JctSolverIndex of
    ''' zero or less means no junction for that row and gives the NA text.
    ''' </summary>
    Friend Sub GetPumpSumTextOnlyVars(ByRef NumDataObjs As Integer, ByRef RowPumpIndex() As Integer, ByRef TempStrArray() As String, ByRef OutType As GlobalDeclarations.pumpsumOutputEnum, ByRef Index As Integer)

        Dim ii As Integer
        Dim StartItemIndex As Integer
        Dim LastItemIndex As Integer
        Dim JctSolverIndex As Integer 'not sure if this and Values are actually necessary for setting header text
        Dim Value As Double 'not sure if this and Values are actually necessary for setting header text

        'Set initial data-object index values
        If Index > 0 Then
            'Data object index value is passed in
            StartItemIndex = Index
            LastItemIndex = Index
        ElseIf Index = -1 Then
            'Data object index is per timestep
            StartItemIndex = 1
            LastItemIndex = MSPumpSumOutput.NumItems

        Else
            ' Reached for Index = 0 and also for any negative Index other than -1, such as -2.
            StartItemIndex = 1
            LastItemIndex = NumDataObjs
        End If

        Select Case OutType
            Case GlobalDeclarations.pumpsumOutputEnum.pumpsumName
                For ii = StartItemIndex To LastItemIndex
                    ' The enum goes through CStr and then CInteger so its numeric value is passed
                    ' as the column code. This routine reads only JctSolverIndex from the call.
                    Call GetPumpSumJctIndexOrValueFromOutFile(Index, ii, RowPumpIndex, CInteger(CStr(OutType)), 0, False, JctSolverIndex, Value)
                    If JctSolverIndex > 0 Then
                        TempStrArray(ii) = JctObj(JctSolverIndex).Name
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next

            Case GlobalDeclarations.pumpsumOutputEnum.pumpsumNumPumps
                For ii = StartItemIndex To LastItemIndex
                    Call GetPumpSumJctIndexOrValueFromOutFile(Index, ii, RowPumpIndex, CInteger(CStr(OutType)), 0, False, JctSolverIndex, Value)
                    If JctSolverIndex > 0 Then
                        With JctObj(JctSolverIndex).JPump
                            ' Parallel is tested before series, so a pump with both counts above 1
                            ' shows only the parallel count. For example, 3 parallel pumps gives
                            ' "3" followed by the localized word for parallel, and a single pump
                            ' gives "1".
                            If .NumberParallelPumps > 1 Then
                                TempStrArray(ii) = ToSTR(.NumberParallelPumps) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "parallel")
                            ElseIf .NumberSeriesPumps > 1 Then
                                TempStrArray(ii) = ToSTR(.NumberSeriesPumps) & " " & LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "series")
                            Else
                                TempStrArray(ii) = "1"
                            End If
                        End With
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next

            Case GlobalDeclarations.pumpsumOutputEnum.pumpsumImpellerInfo
                For ii = StartItemIndex To LastItemIndex
                    Call GetPumpSumJctIndexOrValueFromOutFile(Index, ii, RowPumpIndex, CInteger(CStr(OutType)), 0, False, JctSolverIndex, Value)
                    If JctSolverIndex > 0 Then
                        With JctObj(JctSolverIndex).JPump
                            ' Impeller diameter is shown only for pump types other than the curve
                            ' type; the curve type always gets the flag-3 special text. The
                            ' default set on the next line is overwritten only when a current
                            ' configuration has units.
                            If .PumpType <> PumpTypeEnum.PumpTypeCurve Then
                                TempStrArray(ii) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                                ' Both counts must be at least 1 before PumpConfig(.CurrentConfig)
                                ' is indexed. With ImpellerDia 10 and units "in", the cell reads
                                ' "10 in".
                                If .NumConfigs >= 1 And .CurrentConfig >= 1 Then
                                    If UnitsExist(.PumpConfig(.CurrentConfig).ImpellerDiaUnits) Then
                                        TempStrArray(ii) = ToSTR(.PumpConfig(.CurrentConfig).ImpellerDia) & " " & .PumpConfig(.CurrentConfig).ImpellerDiaUnits
                                    Else
                                        TempStrArray(ii) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                                    End If
                                Else
                                    TempStrArray(ii) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                                End If
                            Else
                                TempStrArray(ii) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                            End If
                        End With
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next

            Case GlobalDeclarations.pumpsumOutputEnum.pumpsumModel

                For ii = StartItemIndex To LastItemIndex
                    Call GetPumpSumJctIndexOrValueFromOutFile(Index, ii, RowPumpIndex, CInteger(CStr(OutType)), 0, False, JctSolverIndex, Value)
                    If JctSolverIndex > 0 Then
                        ' Each pump type maps to a fixed localized label. For the reciprocating
                        ' type the label depends on the application: the pump label under the
                        ' VisualHammer application, and the compressor label when the application
                        ' number is 20.
                        Select Case JctObj(JctSolverIndex).JPump.PumpType
                            Case PumpTypeEnum.PumpTypeCurve
                                TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Compressor/Fan Curve")
                            Case PumpTypeEnum.PumpTypeVolFlow
                                TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Fixed Vol. Flow")
                            Case PumpTypeEnum.PumpTypeMassFlow
                                TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Fixed Mass Flow")
                            Case PumpTypeEnum.pumptypeFixedHeadRise
                                TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Fixed Head Rise")
                            Case PumpTypeEnum.PumpTypeFixedPressureRise
                                TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Fixed Pressure Rise")
                            Case PumpTypeEnum.PumpTypeFixedCompressionRatio
                                TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Fixed Compression Ratio")
                            Case PumpTypeEnum.PumpTypeReciprocatingCompressor 'reciciprocating pump
                                If GetAppNumber() = AppEnum.applVisualHammer Then
                                    TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Reciprocating Pump")
                                Else
                                    If GetAppNumber() = 20 Then 'reciciprocating compressor
                                        TempStrArray(ii) = LanguageObj.GetLangString(LangGroupEnum.langgroupPUMP_INFO, "Reciprocating Compressor")
                                    End If
                                End If
                        End Select
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next

            ' This column does no junction lookup; every row in the range gets the NA text.
            Case GlobalDeclarations.pumpsumOutputEnum.pumpsumSteadyCurveType
                For ii = StartItemIndex To LastItemIndex
                    TempStrArray(ii) = GetSpecialOutputTextNA()
                Next

            Case Else
                For ii = StartItemIndex To LastItemIndex
                    TempStrArray(ii) = GetSpecialOutputTextNA()
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Works like GetPumpSumTextOnlyVars for heat exchangers. OutType is a plain Integer here and
    ''' is passed straight to the lookup. A positive Index gives one row, -1 gives rows up to
    ''' MSHexSumOutput.NumItems, and any other value gives rows up to NumDataObjs.
    ''' </summary>
    Friend Sub GetHexSumTextOnlyVars(ByRef NumDataObjs As Integer, ByRef RowHexIndex() As Integer, ByRef TempStrArray() As String, ByRef OutType As Integer, ByRef Index As Integer)
        Dim ii As Integer
        Dim StartItemIndex As Integer
        Dim LastItemIndex As Integer
        Dim Value As Double
        Dim JctSolverIndex As Integer
        'Set initial data-object index values
        If Index > 0 Then
            'Data object index value is passed in
            StartItemIndex = Index
            LastItemIndex = Index
        ElseIf Index = -1 Then
            'Data object index is per timestep
            StartItemIndex = 1
            LastItemIndex = MSHexSumOutput.NumItems

        Else
            StartItemIndex = 1
            LastItemIndex = NumDataObjs
        End If
        Select Case OutType
            Case GlobalDeclarations.hexsumOutputEnum.hexsumName 'hex name
                For ii = StartItemIndex To LastItemIndex
                    Call GetHexSumJctIndexOrValueFromOutFile(Index, ii, RowHexIndex, OutType, 0, False, JctSolverIndex, Value)
                    If JctSolverIndex > 0 Then 'There is a valid pipe object for this row
                        TempStrArray(ii) = JctObj(JctSolverIndex).Name
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next
            ' This label comes from HexEnum rather than hexsumOutputEnum, and it matches OutType
            ' by numeric value. When heat transfer is not modeled, every row gets NA whatever the
            ' junction lookup found.
            Case GlobalDeclarations.HexEnum.hexSumInput 'HX model
                For ii = StartItemIndex To LastItemIndex
                    Call GetHexSumJctIndexOrValueFromOutFile(Index, ii, RowHexIndex, OutType, 0, False, JctSolverIndex, Value)
                    If IsHeatTransferModeled() Then
                        If JctSolverIndex > 0 Then 'There is a valid pipe object for this row
                            ' A linked row needs a positive link number and a SpecialCondition of
                            ' 0. The shown text is then the NumberAndName of the junction at
                            ' LinkThermalToHexIndex, not of the row's own junction. Any other case
                            ' gets the flag-3 special text.
                            If JctObj(JctSolverIndex).JHeatExch.LinkThermalToHexNumber > 0 And JctObj(JctSolverIndex).SpecialCondition = 0 Then
                                TempStrArray(ii) = JctObj(JctObj(JctSolverIndex).JHeatExch.LinkThermalToHexIndex).NumberAndName(True, 1, True)
                            Else
                                TempStrArray(ii) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                            End If
                        Else
                            TempStrArray(ii) = GetSpecialOutputTextNA()
                        End If
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next
            Case GlobalDeclarations.hexsumOutputEnum.hexsumType
                For ii = StartItemIndex To LastItemIndex
                    Call GetHexSumJctIndexOrValueFromOutFile(Index, ii, RowHexIndex, OutType, 0, False, JctSolverIndex, Value)
                    ' The checks run in the opposite order from the model column. A missing
                    ' junction gives NA, and an unmodeled heat transfer case gives the flag-3
                    ' special text instead.
                    If JctSolverIndex > 0 Then 'There is a valid pipe object for this row
                        If IsHeatTransferModeled() Then
                            TempStrArray(ii) = Junction_Mod.HeatExchTypeText(JctObj(JctSolverIndex).JHeatExch.HexType)
                        Else
                            TempStrArray(ii) = GetSpecialOutputText(GetSpecialOutputFlags(3, False))
                        End If
                    Else
                        TempStrArray(ii) = GetSpecialOutputTextNA()
                    End If
                Next

            Case Else
                For ii = StartItemIndex To LastItemIndex
                    TempStrArray(ii) = GetSpecialOutputTextNA()
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Does a linear search over slots 1 to NumToppingJcts and returns the first match. For
    ''' example, if SetToppingJctIndex holds 7 and 12, then JctIndex 12 with mode 2 returns 2. A
    ''' mode other than 1 or 2 skips both searches and returns 0.
    ''' </summary>
    Friend Function GetToppingArrIndex(ByVal JctIndex As Integer, ByVal ActualOrDownstream As Integer) As Integer
        'ActualOrDownstream = 1 if the ActualTopping jct is passed in, =2 if the Downstream topping jct is passed in
        'Returns the index into the topping array if a match is found; else, it returns 0

        Dim ii As Integer
        Dim TopArrIndex As Integer

        TopArrIndex = 0
        If ActualOrDownstream = 1 Then
            For ii = 1 To NumToppingJcts
                If ToppingJctIndex(ii) = JctIndex Then
                    TopArrIndex = ii
                    Exit For
                End If
            Next
        ElseIf ActualOrDownstream = 2 Then
            For ii = 1 To NumToppingJcts
                If SetToppingJctIndex(ii) = JctIndex Then
                    TopArrIndex = ii
                    Exit For
                End If
            Next
        End If

        GetToppingArrIndex = TopArrIndex

    End Function

    ''' <summary>
    ''' Runs a recursive depth-first walk across legs. It returns False as soon as any path from
    ''' JctIndex through LegIndex reaches a boundary junction. It returns True only when every
    ''' branch beyond the leg ends without reaching one. Each leg it crosses is left marked NowDone,
    ''' so a caller that reuses LegDoneStatus sees these marks.
    ''' </summary>
    Private Function IsPresJctIsolated(ByRef JctIndex As Integer, ByRef LegIndex As Integer) As Boolean
        '     Purpose:  Routine checks to see if the JctIndex is isolated from a boundary condition because of the presolved flow leg.  The LegIndex is set to the leg which contains
        '               The junction index describe by the JctIndex variable.
        ' Called By:  PresolverMass
        Dim ThisLegIndex As Integer
        Dim NextJctIndex As Integer
        Dim Status As Boolean
        Dim ii As Integer


        'This leg is done and it is considered closed (flow = 0)
        SolverLegObj(LegIndex).LegDoneStatus = NowDone
        NextJctIndex = SolverLegObj(LegIndex).GetOtherJctIndex(JctIndex)

        'If this junction is a boundary condition, it is not isolated
        If IsJctABoundary(NextJctIndex) Then
            ' The boundary junction is marked done as well. Other junctions reached by the walk
            ' are not marked.
            JctObj(NextJctIndex).JctDoneStatus = NowDone
            IsPresJctIsolated = False
            Exit Function
        End If

        For ii = 1 To JctObj(NextJctIndex).NumLegsAtJct
            ThisLegIndex = JctObj(NextJctIndex).LegsAtJct(ii)
            ' Only legs still NotDone are followed. This also excludes the leg the walk just
            ' arrived on, because it was marked at entry.
            If SolverLegObj(ThisLegIndex).LegDoneStatus = NotDone Then
                Status = IsPresJctIsolated(NextJctIndex, ThisLegIndex)
                If Status = False Then
                    ' The function result has not been assigned on this path, so it returns the
                    ' Boolean default, False. This passes "not isolated" up every level of the
                    ' recursion.
                    Exit Function
                End If
            End If
        Next ii
        Status = True
        IsPresJctIsolated = Status

    End Function

    ''' <summary>
    ''' Uses the same search as mode 2 of GetToppingArrIndex but returns only whether a match
    ''' exists. JctIndex is an Object, so the equality test against the integer array is resolved at
    ''' run time.
    ''' </summary>
    Private Function IsSetToppingJct(ByRef JctIndex As Object) As Boolean

        Dim ii As Integer
        IsSetToppingJct = False
        For ii = 1 To NumToppingJcts
            If SetToppingJctIndex(ii) = JctIndex Then
                IsSetToppingJct = True
                Exit Function
            End If
        Next

    End Function

    ''' <summary>
    ''' A LegNumber of 0 prints every leg and a header with the leg count; any other value prints
    ''' only that leg. Debug.Print produces output only in builds with DEBUG defined.
    ''' </summary>
    Friend Sub DbgPrintAllLegObjs(Optional ByRef LegNumber As Integer = 0)
        Dim StartLegIndex As Integer
        Dim LastLegIndex As Integer
        Dim ii As Integer

        If LegNumber = 0 Then
            StartLegIndex = 1
            ' The range runs from 1 to NumSolverLegObjs, so the solver leg array is treated as
            ' 1-based.
            LastLegIndex = NumSolverLegObjs
            Debug.Print("# Legs = " & ToSTR(NumSolverLegObjs))
        Else
            StartLegIndex = LegNumber
            LastLegIndex = LegNumber
        End If
        For ii = StartLegIndex To LastLegIndex
            Debug.Print("===== Leg #" & ToSTR(ii) & " =====")
            Debug.Print("Leg Type = " & ToSTR(SolverLegObj(ii).LegType) & " - " & GetLegTypeShort(ii))
            Debug.Print("Leg Flow = " & ToSTR(SolverLegObj(ii).FlowLeg))
            SolverLegObj(ii).dbgPrintObjsInLeg()
        Next ii
    End Sub

    ''' <summary>
    ''' Prints the index of each leg whose type is closed, then a blank line to separate it from
    ''' later output.
    ''' </summary>
    Private Sub DbgPrintClosedLegs()
        Dim ii As Integer
        Dim CurrLegType As Integer
        For ii = 1 To NumSolverLegObjs
            CurrLegType = SolverLegObj(ii).LegType
            If CurrLegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                Debug.Print("Closed Leg= " & ii)
            End If
        Next
        Debug.Print(" ")
    End Sub
    ''' <summary>
    ''' Prepares fluids, limits, transient timing and every junction and pipe before a solve. Errors
    ''' are reported through SolverError rather than a return value. On a REFPROP mixture water
    ''' error, or when any fluid lookup list is non-empty, the rest of the setup is skipped. Callers
    ''' must therefore check SolverError afterward.
    ''' </summary>
    Private Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum, Optional ByRef ClearMessagesFlag As Boolean = True)

        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim TankIndex As Integer

        ' Only the first project fluid's type decides whether Chempak is initialized. When it is,
        ' the call covers fluids 1 to NumberOfProjectFluids.
        Select Case SystemData.ProjectFluid(1).FluidType
            Case ProgType.ChilledWater, ProgType.Glycol
                Call ChempakInitialize(1, SystemData.NumberOfProjectFluids, Nothing)
        End Select

        Call RefProp.ConfigureProjectFluidCompositionArrays(SolverError)
        If SolverError = SolverErrorEnum.REFPROP_MIXTURE_MOLE_PERCENT_WATER Then Exit Sub

        ' The lookup lists are checked in a fixed priority. When several are non-empty, only the
        ' first one in this order sets SolverError.
        If RefProp.SystemFluidIRsNotFound.Count > 0 Then
            SolverError = SolverErrorEnum.REFPROP_FLUID_NOT_FOUND_INTERNAL
        ElseIf RefProp.MixtureFluidIRsNotFound.Count > 0 Then
            SolverError = SolverErrorEnum.REFPROP_MIXTURE_COMPONENT_NOT_FOUND
        ElseIf RefProp.ConvectionFluidsNotFound.Count > 0 Then
            SolverError = SolverErrorEnum.REFPROP_FLUID_NOT_FOUND_EXTERNAL
        Else

            Call SetupMultiEventsForSolver()

            Call SetupTPLimits()

            'Count the number of finite tanks
            NumFiniteTanks = 0
            ' A tank counts as finite when its TankType is 1 or more. For example, tanks of types
            ' 0, 1 and 2 give NumFiniteTanks = 2.
            For TankIndex = 1 To NumberOfComponentTypes(ComponentType.TankJct) 'For transients, the initialization is performed if the results are cleared first.
                If JctTank(TankIndex).JTank.TankType >= 1 Then
                    NumFiniteTanks = NumFiniteTanks + 1
                End If
            Next
            ' Everything in this block runs only for the transient analysis type. Steady runs
            ' leave the transient timing globals and TankOverflowDict as they were.
            If SolverType = analysisTypeEnum.analysisTypeTransientXTS Then
                TransientSolverError = SolverErrorEnum.NO_ERRORS
                With TransientControl
                    DeltaTime = .TimeStepSeconds
                    TransientStartTimeSeconds = TransientControl.StartTimeSeconds
                    TransientStopTimeSeconds = TransientControl.StopTimeSeconds

                    ' AbsoluteToleranceFT is refreshed only for DifferenceMethod 1. Other methods
                    ' keep whatever value it already held.
                    If .DifferenceMethod = 1 Then
                        .AbsoluteToleranceFT = .AbsoluteTolerance * Units_Mod.Convert_To_Feet(.AbsoluteToleranceUnits)
                    End If
                    AllowExtrapolation = (GeneralPref.ExtrapolateData <> 0)

                    If ClearMessagesFlag Then
                        Call ClearTransientMessagesByTime()
                    End If

                    ' An existing TimeFormat is kept. An empty one takes the time-step units when
                    ' they exist, otherwise the general time units.
                    If EmptyString(OutputData.TimeFormat) Then
                        If UnitsExist(TransientControl.TimeStepUnits) Then
                            OutputData.TimeFormat = TransientControl.TimeStepUnits
                        Else
                            OutputData.TimeFormat = TransientControl.TimeUnits
                        End If
                    End If

                    ' The time index and label updates run only after TimeFormat has been settled
                    ' above.
                    Call UpdateTimeIndex()
                    Call UpdateTimeLabelTooltip(3)
                    Call UpdateTimeFormatting()
                    Call UpdateTimeLabelSize(3)

                    ' A new dictionary is created on each transient setup, so overflow entries
                    ' from an earlier run do not carry over.
                    TankOverflowDict = New Dictionary(Of Integer, Integer)
                End With

            End If

            With FORMMDI
                ' Solver bounds are set up only when the MDI form's GSC access mode is "use".
                If .gscAccess = gscAccessEnum.gscAccessUse Then
                    GSCManager.SetupBoundsSolver()
                End If
            End With

            With JctObj
                ' Each junction from 1 to MaxJctIndex runs its own setup with the same solver type
                ' and message flag. Pipes below receive only the solver type.
                For JctIndex = 1 To MaxJctIndex
                    Call JctObj(JctIndex).SetupInitialSolverData(SolverType, ClearMessagesFlag)
                Next
            End With

            With PipeObj
                For PipeIndex = 1 To MaxPipeIndex
                    Call PipeObj(PipeIndex).SetupInitialSolverData(SolverType)
                Next
            End With

            ' EventsExist can be True only for transient runs; every other analysis type forces it
            ' to False.
            If SolverType = analysisTypeEnum.analysisTypeTransientXTS Then
                'Check to see if there are any events for this run
                EventsExist = CheckEventsExist()
            Else
                EventsExist = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Computes friction-factor constants once for each distinct set of roughness, reduced
    ''' diameter, reduced area and viscosity. Only pipes using the General roughness type are
    ''' included. For example, if pipes 3 and 8 share all four values, pipe 3 computes the constants
    ''' and pipe 8 copies them from pipe 3.
    ''' </summary>
    Private Sub SetupCachedFrictionConstants()

        Dim GenFricFactorKey As String
        Dim PipeIndex As Integer

        Dim GenFricFactorDict As New Dictionary(Of String, Integer)
        Dim ExistingGenFricPipeIndex As Integer

        For PipeIndex = 1 To MaxPipeIndex
            If PipeObj(PipeIndex).RoughnessTypeSelect(diaChangeEnum.diaSolver) <> RoughnessType.General Then
                Continue For
            End If

            'the following concatenation is intended to create an "unique" key to store the GenFricFactor related parameters in the dictionary
            GenFricFactorKey =
                PipeObj(PipeIndex).Roughness.ToString _
                & PipeObj(PipeIndex).IDFeet(diaChangeEnum.diaSolverReduced).ToString _
                & PipeObj(PipeIndex).Area(diaChangeEnum.diaSolverReduced).ToString _
                & PipeObj(PipeIndex).mu.ToString

            If GenFricFactorDict.ContainsKey(GenFricFactorKey) Then
                ExistingGenFricPipeIndex = CInt(GenFricFactorDict.Item(GenFricFactorKey))
                Call CalcFrictionFactorConstants(PipeIndex, ExistingGenFricPipeIndex)
            Else
                Call CalcFrictionFactorConstants(PipeIndex)
                ' Only pipes that computed their own constants are added to the dictionary. A copy
                ' is therefore always taken from a pipe that has already been filled.
                GenFricFactorDict.Add(GenFricFactorKey, PipeIndex)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Stores per-pipe constants that turn mass flow into friction-factor terms without computing a
    ''' Reynolds number each time. CopyFromPipeIndex = 0 computes them. Any other value copies them
    ''' from that pipe, which must already hold computed values.
    ''' </summary>
    Private Sub CalcFrictionFactorConstants(PipeIndex As Integer, Optional CopyFromPipeIndex As Integer = 0)

        Dim PipeObj_ As Pipe_Cls = PipeObj(PipeIndex)
        Dim fTransitional As Single
        Dim fTurbulent As Single

        If CopyFromPipeIndex = 0 Then
            'the general fric factor related parameters are calculated
            'pre-store some single-use calcs to save time in the routine
            PipeObj_.ReynoldsConstant = PipeObj_.mu * PipeObj_.Area(diaChangeEnum.diaSolverReduced) / PipeObj_.IDFeet(diaChangeEnum.diaSolverReduced)
            ' Roughness is taken at the solver diameter while the divisor is the reduced inside
            ' diameter.
            PipeObj_.RelativeRoughness = PipeObj_.eps(diaChangeEnum.diaSolver) / PipeObj_.IDFeet(diaChangeEnum.diaSolverReduced)

            'NOTE: The constants below are used for GrimaldiEval (GrimaldiCode module), which is out-of-date (probably), so saving that.
            PipeObj_.TransLaminar_MassFlow = SystemData.ReTransLam * PipeObj_.ReynoldsConstant
            PipeObj_.TransTurbulent_MassFlow = SystemData.ReTransTurb * PipeObj_.ReynoldsConstant

            'Pre-process the coefficients to the Swamee explicit formula.
            '   Multiplier constant = [exp(0.9 * LN(Exponential constant))]
            PipeObj_.SwameeConstant_A = 0.5
            PipeObj_.SwameeConstant_B = PipeObj_.RelativeRoughness / 3.7
            ' In Swamee-Jain the term 5.74/Re^0.9 equals 5.74·ReynoldsConstant^0.9 divided by mass
            ' flow^0.9. This stores the flow-independent part.
            PipeObj_.SwameeConstant_C = 5.74 * (PipeObj_.ReynoldsConstant ^ 0.9)

            'Pre-process the coefficients to the Haaland explicit formula.
            PipeObj_.HaalandConstant_A = 0.5555556   'The constant (1 /1.8)
            PipeObj_.HaalandConstant_B = (PipeObj_.RelativeRoughness / 3.7) ^ 1.11      'The multiplier constant
            ' In Haaland the term 6.9/Re equals 6.9·ReynoldsConstant divided by mass flow.
            PipeObj_.HaalandConstant_C = 6.9 * PipeObj_.ReynoldsConstant               'The exponential constant

            'Pre-process the coefficients to the Colebrook explicit formula.
            PipeObj_.ColebrookConstant_A = 0.5  'The constant (0.5)
            PipeObj_.ColebrookConstant_B = PipeObj_.RelativeRoughness / 3.7      'The multiplier constant
            ' In Colebrook the term 2.51/Re equals 2.51·ReynoldsConstant divided by mass flow; the
            ' remaining sqrt(f) factor depends on the flow.
            PipeObj_.ColebrookConstant_C = 2.51 * PipeObj_.ReynoldsConstant               'The exponential constant

            'Determine the transient slope and y intercept as the defined relative roughness is used for the slope.
            fTransitional = 64 / SystemData.ReTransLam
            fTurbulent = f_factor(PipeObj_.PipeIndex, PipeObj_.TransTurbulent_MassFlow, -1.0#, False, -1.0!, True, -1.0!)
            PipeObj_.Colebrook_Trans_Slope = (fTurbulent - fTransitional) / (PipeObj_.TransTurbulent_MassFlow - PipeObj_.TransLaminar_MassFlow)
            PipeObj_.Colebrook_Trans_Intercept = fTransitional - PipeObj_.Colebrook_Trans_Slope * PipeObj_.TransLaminar_MassFlow
        Else
            'the general fric factor related parameters from the CopyFromIndex pipe are copied
            PipeObj_.ReynoldsConstant = PipeObj(CopyFromPipeIndex).ReynoldsConstant
            PipeObj_.RelativeRoughness = PipeObj(CopyFromPipeIndex).RelativeRoughness
            PipeObj_.TransLaminar_MassFlow = PipeObj(CopyFromPipeIndex).TransLaminar_MassFlow
            PipeObj_.TransTurbulent_MassFlow = PipeObj(CopyFromPipeIndex).TransTurbulent_MassFlow
            PipeObj_.SwameeConstant_A = PipeObj(CopyFromPipeIndex).SwameeConstant_A
            PipeObj_.SwameeConstant_B = PipeObj(CopyFromPipeIndex).SwameeConstant_B
            PipeObj_.SwameeConstant_C = PipeObj(CopyFromPipeIndex).SwameeConstant_C
            PipeObj_.HaalandConstant_A = PipeObj(CopyFromPipeIndex).HaalandConstant_A
            PipeObj_.HaalandConstant_B = PipeObj(CopyFromPipeIndex).HaalandConstant_B
            PipeObj_.HaalandConstant_C = PipeObj(CopyFromPipeIndex).HaalandConstant_C
            PipeObj_.ColebrookConstant_A = PipeObj(CopyFromPipeIndex).ColebrookConstant_A
            PipeObj_.ColebrookConstant_B = PipeObj(CopyFromPipeIndex).ColebrookConstant_B
            PipeObj_.ColebrookConstant_C = PipeObj(CopyFromPipeIndex).ColebrookConstant_C
            PipeObj_.Colebrook_Trans_Slope = PipeObj(CopyFromPipeIndex).Colebrook_Trans_Slope
            PipeObj_.Colebrook_Trans_Intercept = PipeObj(CopyFromPipeIndex).Colebrook_Trans_Intercept
        End If

    End Sub

    ''' <summary>
    ''' The built-in defaults stand unless the stored limit units exist. A stored value replaces its
    ''' default only when it is above -10000; a value at or below that keeps the default.
    ''' IgnoreTPLimits is reset to False on every call.
    ''' </summary>
    Friend Sub SetupTPLimits()
        ' Purpose:  Set the temperature and pressure limits (initially the defaults)
        ' Called By:  FORMMDI
        ' Calls:  ConvertPressure, ConvertTemperature
        With SolutionData
            'Set Temperature and Pressure limits (the defaults are initially determined in the Convert routines)
            MaxTemperatureLimit = 10000.0#
            MinTemperatureLimit = 1.0E-05
            If UnitsExist(.MaxMinTemperatureLimitUnits) Then
                If .MaxTemperatureLimit > -10000.0! Then
                    MaxTemperatureLimit = ConvertTemperature(.MaxTemperatureLimit, .MaxMinTemperatureLimitUnits, "")
                End If
                If .MinTemperatureLimit > -10000.0! Then
                    MinTemperatureLimit = ConvertTemperature(.MinTemperatureLimit, .MaxMinTemperatureLimitUnits, "")
                End If
            End If

            MaxPressureLimit = 100000.0#
            MinPressureLimit = 0.001
            If UnitsExist(.MaxMinPressureLimitUnits) Then
                If .MaxPressureLimit > -10000.0! Then
                    MaxPressureLimit = ConvertPressure(.MaxPressureLimit, .MaxMinPressureLimitUnits, "", -1.0!)
                End If
                If .MinPressureLimit > -10000.0! Then
                    MinPressureLimit = ConvertPressure(.MinPressureLimit, .MaxMinPressureLimitUnits, "", -1.0!)
                End If
            End If

            IgnoreTPLimits = False
        End With
    End Sub

    ''' <summary>
    ''' When the old output file exists, copies it to a free transient output name in the output
    ''' directory, optionally deletes the original, and returns the new name. When the file does not
    ''' exist, returns OldOutFileName unchanged.
    ''' </summary>
    Friend Function RenameOutFile(ByRef OldOutFileName As String, ByRef OldOutFileNameFullPath As String, Optional ByRef KillOldFile As Boolean = True) As String
        Dim NewOutFileName As String
        Dim NewOutFileNameFullPath As String

        RenameOutFile = OldOutFileName
        If FileExists(OldOutFileNameFullPath) Then
            NewOutFileName = Output_Mod.GetAvailableTransientOutputFilename()
            NewOutFileNameFullPath = BuildFilePath(NewOutFileName, FileTypes.OutputDir, 0)
            ' The copy happens before the delete. If FileCopy throws, Kill is never reached and
            ' the original file stays in place.
            FileCopy(OldOutFileNameFullPath, NewOutFileNameFullPath)
            If KillOldFile Then
                Kill(OldOutFileNameFullPath)
            End If
            Return NewOutFileName
        End If

    End Function

End Module
