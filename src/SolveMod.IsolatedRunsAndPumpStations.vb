' Sets pressures along an isolated run of pipes in a solver leg without a simultaneous leg
' solution. It starts from one pipe whose pressure is known and walks first toward the start of
' the run, then toward its end, carrying the pressure through each junction it passes. The other
' routines handle output and state: finding a scenario's row in the multi-scenario output tables,
' deciding whether the current scenario's output is on display, restoring tank reference-pressure
' flags and model status after a cancel, formatting a pipe's heat-transfer temperatures as
' strings, and picking a pipe's outer surface temperature. The pump-station routines fill a
' PumpStationClass with a group's inlet and outlet junctions and report problems through a numeric
' error flag.
Option Strict Off
Option Explicit On

Partial Module SolveMod

#Region "Non-Review Parts"

    ''' <summary>
    ''' Pipes are addressed by their sequence number in SolverLegObj(LegIndex), and the run is the
    ''' sequence range StartPipeRun..EndPipeRun. PressureUpDown says which end of the seed pipe
    ''' SetPressure belongs to: 1 means its From (upstream) end, anything else means its To end.
    ''' Each pipe and junction that is visited gets both end pressures or its junction pressure
    ''' overwritten. For example, with a run of 3..7 and a seed of 5, the first pass handles pipes
    ''' 5, 4 and 3, and the second pass handles 5 (junction only), 6 and 7.
    ''' </summary>
    Private Sub SetIsolatedPipeRunPressure(ByVal SetPressure As Double, ByVal LegIndex As Integer, ByVal PressureInPipeSeqNum As Integer, ByVal PressureUpDown As Integer, ByVal StartPipeRun As Integer, ByVal EndPipeRun As Integer)

      'sets isolated pipe run's inlet or outlet pressure without calling for simultaneous leg solution
      Dim SeqNum, PipeIndex, FromIndex, JctIndex, ToIndex, UpDown, PSetUpDown As Integer
      Dim PSet As Double
      ' Pass 1 moves toward StartPipeRun and works on the junction at each pipe's From end. Pass 2
      ' moves toward EndPipeRun and works on the junction at each To end. Each pass restarts from
      ' the seed values.
      For UpDown = 1 To 2
        SeqNum = PressureInPipeSeqNum
        PSet = SetPressure
        PSetUpDown = PressureUpDown
        ' Do...Loop Until runs the body at least once, so the seed pipe is always handled, even
        ' before the range test is made.
        Do

          PipeIndex = SolverLegObj(LegIndex).PipeIndex(SeqNum)
          ' A positive signed index means the pipe's end 1 is upstream in the leg's direction. A
          ' negative one swaps the ends, so FromIndex and ToIndex always name the upstream and
          ' downstream ends in leg order.
          If SolverLegObj(LegIndex).PipeIndexSigned(SeqNum) > 0 Then
            FromIndex = 1
            ToIndex = 2
          Else
            FromIndex = 2
            ToIndex = 1
          End If
          If UpDown = 1 Then
            JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(FromIndex)
          Else
            JctIndex = PipeObj(PipeIndex).JctIndexAtPipeEnd(ToIndex)
          End If

          ' In pass 2 the seed pipe's end pressures were already set in pass 1, so only its To-end
          ' junction is handled below.
          If UpDown = 2 And SeqNum = PressureInPipeSeqNum Then
            'skip this pipe
          ElseIf PSetUpDown = 1 Then

            'known upstream pressure; solve for pressure downstream
            PipeObj(PipeIndex).OutputPressureStag(FromIndex) = PSet
            ' Only the elevation term joins the two ends; there is no friction term. For example,
            ' with an HToP factor of 0.5 and the From end 10 ft above the To end, a From pressure
            ' of 50 gives 55 at the To end.
            PipeObj(PipeIndex).OutputPressureStag(ToIndex) = _
              PSet + HToP(PipeIndex, G, True, True) * (PipeObj(PipeIndex).PipeElevationFeet(FromIndex) - PipeObj(PipeIndex).PipeElevationFeet(ToIndex))
            PipeObj(PipeIndex).SolutionStatus = ptObj.ptSolnStat_NotYetCalculated
          Else

            'known downstream pressure; solve for pressure upstream
            PipeObj(PipeIndex).OutputPressureStag(FromIndex) = PSet - HToP(PipeIndex, G, True, True) * (PipeObj(PipeIndex).PipeElevationFeet(FromIndex) - PipeObj(PipeIndex).PipeElevationFeet(ToIndex))
            ' This is the mirror of the upstream case: the To end holds PSet, and the From end
            ' removes the same elevation term.
            PipeObj(PipeIndex).OutputPressureStag(ToIndex) = PSet
            PipeObj(PipeIndex).SolutionStatus = ptObj.ptSolnStat_NotYetCalculated
          End If

          If UpDown = 1 Then

            ' At the start of the run the From-end junction is the run's boundary, so only its
            ' status and pressure are set. PSet is not passed on, because the loop ends after this
            ' pipe.
            If SeqNum = StartPipeRun Then 'start downstream from start of pipe run

              ' Status 9 is cleared to 0 here, while pass 2 clears 10 instead. A two-pipe junction
              ' in status 8 is cleared only if CanFlowGoThroughJct allows it. Otherwise it becomes
              ' 9 when this pipe is its first pipe, or 10 when it is not. Any other status becomes
              ' 0.
              If JctObj(JctIndex).SolutionStatus = 9 Then
                JctObj(JctIndex).SolutionStatus = 0
              ElseIf JctObj(JctIndex).SolutionStatus = 8 And JctObj(JctIndex).NumberOfPipes = 2 Then
                If CanFlowGoThroughJct(JctIndex) = True Then
                  JctObj(JctIndex).SolutionStatus = 0
                ElseIf JctObj(JctIndex).PipeIndex(1) = PipeIndex Then
                  JctObj(JctIndex).SolutionStatus = 9
                Else
                  JctObj(JctIndex).SolutionStatus = 10
                End If
              Else
                JctObj(JctIndex).SolutionStatus = 0
              End If

              ' Junctions that keep per-pipe values get the pipe-end pressure shifted by the
              ' height between the pipe's connection elevation and the junction's up elevation.
              ' Other junctions take the pipe-end pressure directly.
              If JctObj(JctIndex).SpecificJunctionType.JctHasPipeValues Then
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(FromIndex) + _
                HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).PipeElevationFeet(PipeObj(PipeIndex).Number) - JctObj(JctIndex).JctElevation(ptObj.ptref_Up))
              Else
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(FromIndex)
              End If

            Else

              If JctObj(JctIndex).SpecificJunctionType.JctHasPipeValues Then
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(FromIndex) + _
                    HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).PipeElevationFeet(PipeObj(PipeIndex).Number) - JctObj(JctIndex).JctElevation(ptObj.ptref_Up))

                ' The junction pressure becomes the known downstream pressure of the next pipe
                ' toward the start. When the junction has per-pipe values, it is shifted from the
                ' junction's elevation to the connection elevation of pipe SeqNum-1.
                PSet = JctObj(JctIndex).OutputPressureStag

                If SeqNum - 1 >= StartPipeRun Then
                  PSet += HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).JctElevation(ptObj.ptref_Up) - _
                          JctObj(JctIndex).PipeElevationFeet(PipeObj(SolverLegObj(LegIndex).PipeIndex(SeqNum - 1)).Number))
                End If
              Else

                ' A two-pipe junction reached through its second pipe adds DP_JctHydro to the pipe
                ' pressure. Every other case uses the elevation-corrected value.
                If JctObj(JctIndex).PipeIndex(2) = PipeIndex And JctObj(JctIndex).NumberOfPipes = 2 Then

                  JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(FromIndex) + DP_JctHydro(JctIndex)
                  PSet = JctObj(JctIndex).OutputPressureStag

                Else
                  'pipe meets junction at FromIndex
                  JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(FromIndex) + _
                                  HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).PipeElevationFeet(PipeObj(PipeIndex).Number) - JctObj(JctIndex).JctElevation(ptObj.ptref_Up))
                  PSet = JctObj(JctIndex).OutputPressureStag
                End If
              End If
              JctObj(JctIndex).SolutionStatus = 0
              ' The next pipe toward the start meets this junction at its downstream end, so its
              ' pressure is now known at the To end.
              PSetUpDown = 2
            End If

          Else 'moving upstream; UpdDwn = 2

            ' This is the end-of-run boundary for pass 2. The status rule matches pass 1 except
            ' that status 10, not 9, is cleared directly.
            If SeqNum = EndPipeRun Then 'start upstream from end of pipe run

              If JctObj(JctIndex).SolutionStatus = 10 Then
                JctObj(JctIndex).SolutionStatus = 0
              ElseIf JctObj(JctIndex).SolutionStatus = 8 And JctObj(JctIndex).NumberOfPipes = 2 Then
                If CanFlowGoThroughJct(JctIndex) = True Then
                  JctObj(JctIndex).SolutionStatus = 0
                ElseIf JctObj(JctIndex).PipeIndex(1) = PipeIndex Then
                  JctObj(JctIndex).SolutionStatus = 9
                Else
                  JctObj(JctIndex).SolutionStatus = 10
                End If
              Else
                JctObj(JctIndex).SolutionStatus = 0
              End If

              If JctObj(JctIndex).SpecificJunctionType.JctHasPipeValues Then
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(ToIndex) + _
                        HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).PipeElevationFeet(PipeObj(PipeIndex).Number) - JctObj(JctIndex).JctElevation(ptObj.ptref_Up))
              Else
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(ToIndex)
              End If

            Else

              If JctObj(JctIndex).SpecificJunctionType.JctHasPipeValues Then

                'pipe is approaching junction at DnIndex (and outflow is at UpIndex)
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(ToIndex) + _
                        HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).PipeElevationFeet(PipeObj(PipeIndex).Number) - JctObj(JctIndex).JctElevation(ptObj.ptref_Up))

                ' This is the mirror of the pass 1 case: PSet is moved from the junction's
                ' elevation to the connection elevation of pipe SeqNum+1, the next pipe toward the
                ' end.
                PSet = JctObj(JctIndex).OutputPressureStag

                If SeqNum + 1 <= EndPipeRun Then
                  PSet += HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).JctElevation(ptObj.ptref_Up) - _
                          JctObj(JctIndex).PipeElevationFeet(PipeObj(SolverLegObj(LegIndex).PipeIndex(SeqNum + 1)).Number))
                End If

              ElseIf JctObj(JctIndex).PipeIndex(1) = PipeIndex And JctObj(JctIndex).NumberOfPipes = 2 Then
                ' A two-pipe junction reached through its first pipe keeps the pipe pressure
                ' itself. Only the value passed on to the next pipe includes DP_JctHydro.
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(ToIndex)
                PSet = JctObj(JctIndex).OutputPressureStag + DP_JctHydro(JctIndex)
              Else
                'pipe is approaching junction at ToIndex (and outflow is at FromIndex)
                JctObj(JctIndex).OutputPressureStag = PipeObj(PipeIndex).OutputPressureStag(ToIndex) + _
                                HToP(PipeIndex, G, True, False) * (JctObj(JctIndex).PipeElevationFeet(PipeObj(PipeIndex).Number) - JctObj(JctIndex).JctElevation(ptObj.ptref_Up))
                ' Here DP_JctHydro is added on top of the elevation-corrected junction pressure,
                ' and that total becomes the next pipe's upstream pressure.
                PSet = JctObj(JctIndex).OutputPressureStag + DP_JctHydro(JctIndex)
              End If

              JctObj(JctIndex).SolutionStatus = 0
              ' The next pipe toward the end meets this junction at its upstream end, so its From
              ' pressure is now known.
              PSetUpDown = 1
            End If
          End If

          ' The step matches the pass direction. The loop stops as soon as SeqNum leaves
          ' StartPipeRun..EndPipeRun.
          If UpDown = 1 Then
            SeqNum = SeqNum - 1
          Else
            SeqNum = SeqNum + 1
          End If

        Loop Until SeqNum < StartPipeRun Or SeqNum > EndPipeRun

      Next UpDown


    End Sub

    ''' <summary>
    ''' This is a linear search of the chosen multi-scenario output table. It returns the first
    ''' 1-based row whose object index and scenario index both match. It returns 0 when nothing
    ''' matches or when ObjType is not one of the five handled types.
    ''' </summary>
    Private Function GetOutputRowForObjIndex(ByVal ObjType As ComponentData.objtypesEnum, ByVal ObjIndex As Integer, ByVal SceanrioIndex As Integer) As Integer
      'returns the output row of the object in the given scenario, or 0 if not found
      Dim ItemIndex As Integer

      GetOutputRowForObjIndex = 0
      Select Case ObjType
        Case ComponentData.objtypesEnum.objtypeSlurryOutput
          With MSSlurryOutput
            For ItemIndex = 1 To .NumItems
              If .CurrentScenarioObjIndex(ItemIndex) = ObjIndex Then
                If .ScenIndex(ItemIndex) = SceanrioIndex Then
                  GetOutputRowForObjIndex = ItemIndex
                  Exit For
                End If
              End If
            Next ItemIndex
          End With
        Case ComponentData.objtypesEnum.objtypeHexSummary
          With MSHexSumOutput
            For ItemIndex = 1 To .NumItems
              If .CurrentScenarioObjIndex(ItemIndex) = ObjIndex Then
                If .ScenIndex(ItemIndex) = SceanrioIndex Then
                  GetOutputRowForObjIndex = ItemIndex
                  Exit For
                End If
              End If
            Next ItemIndex
          End With
        Case ComponentData.objtypesEnum.objtypePumpSummary
          With MSPumpSumOutput
            For ItemIndex = 1 To .NumItems
              If .CurrentScenarioObjIndex(ItemIndex) = ObjIndex Then
                If .ScenIndex(ItemIndex) = SceanrioIndex Then
                  GetOutputRowForObjIndex = ItemIndex
                  Exit For
                End If
              End If
            Next ItemIndex
          End With
        Case ComponentData.objtypesEnum.objtypeTankSummary
          With MSTankSumOutput
            For ItemIndex = 1 To .NumItems
              If .CurrentScenarioObjIndex(ItemIndex) = ObjIndex Then
                If .ScenIndex(ItemIndex) = SceanrioIndex Then
                  GetOutputRowForObjIndex = ItemIndex
                  Exit For
                End If
              End If
            Next ItemIndex
          End With
        Case ComponentData.objtypesEnum.objtypeValveSummary
          With MSValveSumOutput
            For ItemIndex = 1 To .NumItems
              If .CurrentScenarioObjIndex(ItemIndex) = ObjIndex Then
                If .ScenIndex(ItemIndex) = SceanrioIndex Then
                  GetOutputRowForObjIndex = ItemIndex
                  Exit For
                End If
              End If
            Next ItemIndex
          End With
      End Select

    End Function

    Private Sub AutoVaryValveUpdate(ByVal LocalAutoVaryCurrentCycleTime_ms As Single)
    End Sub

    Private Sub AutoVaryValveSetup(ByVal JctIndex As Integer)
    End Sub

    Private Sub AutoVaryValveFinish()
    End Sub

    Private Sub AutoVaryWriteOutput(ByVal JctIndex As Integer, ByVal ThisIsThePrimaryValve As Boolean)
    End Sub

    ''' <summary>
    ''' With multi-scenario display set to 1, the result is True only if the current scenario number
    ''' is among the first MSOutputNumScenarios displayed scenario indices. The scan runs to the end
    ''' even after a match, which leaves the result unchanged. In any other display mode, any
    ''' nonzero IsThereOutput counts as displayed.
    ''' </summary>
    Friend Function IsCurrentScenarioOutputDisplayed() As Boolean
      Dim ScenNum As Integer

      IsCurrentScenarioOutputDisplayed = False
      If OutputData.MultiScenDisplay = 1 Then
        For ScenNum = 1 To MSOutputNumScenarios
          If MSOutputScenarioIndex(ScenNum) = ComponentData.ScenarioMgr.CurrentNumber Then IsCurrentScenarioOutputDisplayed = True
        Next ScenNum
      ElseIf OutputData.IsThereOutput <> 0 Then
        IsCurrentScenarioOutputDisplayed = True
      End If

    End Function

    Friend Sub ResetModelToOnCancel()
      Dim JctIndex As Integer

      ' The status is cleared before the tank flags are restored and before SetModelStatus runs at
      ' the end.
      ClearModelStatus(True)

      If JctTank IsNot Nothing Then
        For JctIndex = 1 To MaxJctIndex
          With JctObj(JctIndex)
            ' Only junctions of type 2 with a nonzero tank type are affected. Which tanks go back
            ' to being reference-pressure points depends on the application number: under 1, it is
            ' tanks with initially known parameters; under 6, it is tanks without known initial
            ' conditions.
            If .JctType = 2 AndAlso .JTank.TankType <> 0 Then
              If GetAppNumber("") = 1 Then
                If .JTank.KnownParametersInitially <> 0 Then
                  If Not .JTank.IsReferencePressure Then .JTank.IsReferencePressure = True
                End If
              ElseIf GetAppNumber("") = 6 Then
                If Not .JTank.KnownInitialConditions Then
                  If Not .JTank.IsReferencePressure Then .JTank.IsReferencePressure = True
                End If
              End If
            End If
          End With
        Next JctIndex
      End If

      GraphicsChange = True
      ' In the cancel-debug mode, the current Err description is logged after each of the two
      ' status calls.
      If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then
        WriteDebugLineToFile("ClearModelStatus Error = " & Err.Description, 0, "", 8, 0, False)
      End If

      SetModelStatus(False, False, True)
      If GeneralDebugFlag = gendebugEnum.gendebugInterCancel Then
        WriteDebugLineToFile("SetModelStatus Error = " & Err.Description, 0, "", 8, 0, False)
      End If

    End Sub

    ''' <summary>
    ''' Fills InletText(0..5), OutletText(0..5) and TAmb from 13 heat-transfer temperatures of one
    ''' pipe, all in one temperature unit. It then fills PipeParamValue(1..NumPipeParams) with other
    ''' pipe outputs. The caller must size the arrays for these indices.
    ''' </summary>
    Friend Sub GetPipeHTResultStrings(ByRef PipeIndex As Integer, ByRef NumInsulations As Integer, ByRef InletText() As String, ByRef OutletText() As String, ByRef TAmb As String, ByRef LocalTemperatureUnits As String, _
                                       ByVal NumPipeParams As Integer, ByVal PipeParams() As Integer, ByVal PipeParamUnits() As String, ByRef PipeParamValue() As Double)

      Dim PipeHTOutputValue(), PipeHTTemperature(13) As Double
      Dim Inps As Integer
      Dim DisplayColumnID As Integer
      Dim SpecialOutputFlagGT, SpecialOutputFlagLT As Double
      Dim UseNegativeStrings As Boolean

      ReDim PipeHTOutputValue(MaxPipeIndex)
      UseNegativeStrings = False

      ' When output comes from file only, the multi-scenario output files are opened before any
      ' value is read and closed at the end. Values are then read with negative strings enabled.
      If UseOutputFileOnly = True Then
        UseNegativeStrings = True
        OpenMSOutputFiles()
      End If


      'Search through setup data basespec to determine output display units for pipe output temperatures
      LocalTemperatureUnits = ParameterData.PreferredUnits(ParamUnitType.Temperature)
      ' The preferred temperature unit is the default. It is replaced by the units of the first
      ' pipe heat-transfer display column of temperature type whose units exist.
      For Inps = 1 To OutputData.NumPipeHTParamsUsed
        DisplayColumnID = OutputData.DisplayOrderPipeHT(Inps).ParamID
        If PipeHTOutputParams(DisplayColumnID).UnitType = ParamUnitType.Temperature Then
          If UnitsExist(OutputData.DisplayOrderPipeHT(Inps).OutputDisplayUnits) Then
            LocalTemperatureUnits = OutputData.DisplayOrderPipeHT(Inps).OutputDisplayUnits
            Exit For 'found first temp unit- it will be the one used
          End If
        End If
      Next Inps

      NumInsulations = 0 'this unintuitive, posrely decreasing code comes from the old way that pipe HT output screen worked
      ReDim PipeHTOutputValue(MaxPipeIndex)
      ' Output variables 2 through 14 go to PipeHTTemperature(1) through (13). Positions 1–6 are
      ' inlet values, 7–12 are outlet values, and 13 is ambient.
      GetPipeHTOutputVars(PipeHTOutputValue, 2, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(1) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 3, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(2) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 4, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(3) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 5, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(4) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 6, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(5) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 7, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(6) = PipeHTOutputValue(PipeIndex)
      ReDim PipeHTOutputValue(MaxPipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 8, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(7) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 9, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(8) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 10, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(9) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 11, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(10) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 12, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(11) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 13, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(12) = PipeHTOutputValue(PipeIndex)
      GetPipeHTOutputVars(PipeHTOutputValue, 14, LocalTemperatureUnits, PipeIndex, UseNegativeStrings, True)
      PipeHTTemperature(13) = PipeHTOutputValue(PipeIndex)

      ' The largest and smallest absolute values over the 13 temperatures set the formatting
      ' limits shared by every formatted string below.
      Find_MaxMin_AbsoluteValues_In_Array(PipeHTTemperature, 13, SpecialOutputFlagGT, SpecialOutputFlagLT)

      For Inps = 1 To 6
        ' A temperature above the special-output flag threshold is formatted as a number. Anything
        ' else is shown as its special output text.
        If PipeHTTemperature(Inps) > GetSpecialOutputFlags(0, True) Then
          InletText(Inps - 1) = FormattedNumber(PipeHTTemperature(Inps), SpecialOutputFlagGT, SpecialOutputFlagLT, OutputData.Digits)
          ' NumInsulations ends as the highest of positions 4, 5 and 6 that holds a real value,
          ' less 3. For example, if 4 and 5 pass and 6 does not, it is 2.
          If Inps = 4 Then NumInsulations = 1
          If Inps = 5 Then NumInsulations = 2
          If Inps = 6 Then NumInsulations = 3
        Else
          InletText(Inps - 1) = GetSpecialOutputText(PipeHTTemperature(Inps))
        End If
      Next Inps
      For Inps = 7 To 12
        If PipeHTTemperature(Inps) > GetSpecialOutputFlags(0, True) Then
          OutletText(Inps - 7) = FormattedNumber(PipeHTTemperature(Inps), SpecialOutputFlagGT, SpecialOutputFlagLT, OutputData.Digits)
        Else
          OutletText(Inps - 7) = GetSpecialOutputText(PipeHTTemperature(Inps))
        End If
      Next Inps
      If PipeHTTemperature(13) > GetSpecialOutputFlags(0, True) Then
        TAmb = FormattedNumber(PipeHTTemperature(13), SpecialOutputFlagGT, SpecialOutputFlagLT, OutputData.Digits)
      Else
        TAmb = GetSpecialOutputText(PipeHTTemperature(13))
      End If

      ReDim PipeHTOutputValue(MaxPipeIndex)
      For Inps = 1 To NumPipeParams
        ' Each extra parameter uses its own unit, and the result is read back at the pipe's own
        ' index in the shared array.
        GetPipeOutputVars(PipeHTOutputValue, PipeParams(Inps), PipeParamUnits(Inps), PipeIndex, False, True, -1, UseNegativeStrings)
        PipeParamValue(Inps) = PipeHTOutputValue(PipeIndex)
      Next Inps
      If UseNegativeStrings = True Then CloseMSOutputFiles()

    End Sub

    ''' <summary>
    ''' SpecificNode, when it is 0 or more, picks the wall node and is capped at NumSections. For
    ''' example, 20 with 12 sections gives node 12. Without it, Location 2 gives the last node, and
    ''' any other location gives node 0.
    ''' </summary>
    Friend Function GetOuterSurfaceTemp(ByVal PipeIndex As Integer, ByVal Location As Integer, Optional ByVal SpecificNode As Long = -1) As Single
      'returns value only if pipe has heat transfer
      'left if = -1 for outputs that are known to be -1
      Dim NodeOfSurface As Integer
      With PipeObj(PipeIndex)
        If SpecificNode >= 0L Then
          If SpecificNode <= .PipeWallHT.NumSections Then
            NodeOfSurface = CInt(SpecificNode)
          Else
            NodeOfSurface = .PipeWallHT.NumSections
          End If
        ElseIf Location = 2 Then
          NodeOfSurface = .PipeWallHT.NumSections
        Else
          NodeOfSurface = 0
        End If

        ' The value starts at -1 as "not found". Layers 5, 4 and 3 are tried from the outside in.
        ' A layer is taken only when its resistance is applied and its order is above the next
        ' inner layer's order. A value below zero counts as not found, and layer 2 is the final
        ' fallback.
        GetOuterSurfaceTemp = -1.0!
        If .HTResistance(5).Applied _
            And .HTResistanceOrder(5) > .HTResistanceOrder(4) Then _
            GetOuterSurfaceTemp = .PipeWallHT(5, NodeOfSurface)
        If GetOuterSurfaceTemp < 0.0! _
            And .HTResistance(4).Applied _
            And .HTResistanceOrder(4) > .HTResistanceOrder(3) Then _
            GetOuterSurfaceTemp = .PipeWallHT(4, NodeOfSurface)
        If GetOuterSurfaceTemp < 0.0! _
            And .HTResistance(3).Applied _
            And .HTResistanceOrder(3) > .HTResistanceOrder(2) Then _
            GetOuterSurfaceTemp = .PipeWallHT(3, NodeOfSurface)
        If GetOuterSurfaceTemp < 0.0! Then _
            GetOuterSurfaceTemp = .PipeWallHT(2, NodeOfSurface)
      End With

    End Function

#End Region

#Region "Common Review Items"

#Region "Non-Review Parts at End"

#Region "This is unused code in grey (unavailable); Untested because this should be reviewed completely before using"

#Region "This doesn't appear to be called"
    Private Function JctIsInertialCheckValve(ByVal JctIndex As Integer) As Boolean

      Return False

    End Function

    ''' <summary>
    ''' Builds the same inlet and outlet data as SetPumpStationClassObj, but from all pumps in the
    ''' group together. ErrorFlag is 4 for a zero group, 2 for a group with subgroups, 3 when pumps
    ''' disagree on the inlet, and 4 when they disagree on the outlet.
    ''' </summary>
    Friend Sub SetCommonPumpStationStruct_DEAD(ByVal GroupIndex As Integer, ByRef PumpStationInfo As PumpStationClass, ByRef ErrorFlag As Integer)
      'NOTE: see SetPumpStationClassObj
      '      these two routines contain very similar, but NOT identical code

      Dim CurrentJctIndex, CrntPipeInx As Integer
      ' With "As New", each of the four lists gets its own empty list.
      Dim PumpJctIndicesList, PumpJctGPSSeq, InletJctIndices, OutletJctIndices As New System.Collections.Generic.List(Of Integer)
      Dim TempJctIndex, InletJctIndex, OutletJctIndex, sc As Integer

      ErrorFlag = 0

      If GroupIndex = 0 Then
        ErrorFlag = 4
        Exit Sub
      End If

      If ComponentData.WkspGroups(GroupIndex).NumSubGroups > 0 Then
        ErrorFlag = 2
        Exit Sub
      End If

#Region "Get pumping sequence in GPS order"
      With ComponentData.WkspGroups(GroupIndex)

        ' The group's object indices are set before its JctIndex and PipeIndex lists are read.
        .SetObjectIndices()

        'local grp & parent stuff deleted here; user error if there is a parent in the group

        For sc = 1 To .NumJcts
          CurrentJctIndex = .JctIndex(sc)
          ' A zero entry in the group's junction list is skipped.
          If CurrentJctIndex = 0 Then Continue For
          If JctObj(CurrentJctIndex).JctType = JunctionTypeEnum.PUMP Then
            PumpJctIndicesList.Add(CurrentJctIndex)
            PumpJctGPSSeq.Add(sc)
            ' Every junction in the group, pump or not, has JctDoneStatus cleared. Pump junctions
            ' are also recorded with their position in group order.
            JctObj(CurrentJctIndex).JctDoneStatus = False
          Else
            JctObj(CurrentJctIndex).JctDoneStatus = False
          End If
          'local junc stuff deleted here
        Next sc 'current JctIndexIndex

        For sc = 1 To .NumPipes
          CrntPipeInx = .PipeIndex(sc)
          If CrntPipeInx = 0 Then Continue For
          'local pipe stuff deleted here
        Next sc

      End With
#End Region

#Region "Find inlet junction"
      For Each CurrentJctIndex In PumpJctIndicesList
        'from GetPumpingGrpActivePumpingRange
        'check ALL endpoint jcts adjacent to all pumps PLUS all end points with blank pipes

        FindCommonEndpointJct(GroupIndex, CurrentJctIndex, ptObj.ptref_Up, TempJctIndex)
        InletJctIndices.Add(TempJctIndex)

      Next CurrentJctIndex

      ' The upstream endpoint found for the first pump is the reference. Any pump with a different
      ' endpoint sets ErrorFlag 3 and leaves PumpStationInfo untouched.
      InletJctIndex = InletJctIndices.Item(0)
      For sc = 1 To InletJctIndices.Count - 1
        If InletJctIndex <> InletJctIndices.Item(sc) Then
          ErrorFlag = 3
          Exit Sub
        End If
      Next sc
#End Region

#Region "Find outlet junction"
      For Each CurrentJctIndex In PumpJctIndicesList
        'from GetPumpingGrpActivePumpingRange
        'check ALL endpoint jcts adjacent to all pumps PLUS all end points with blank pipes

        FindCommonEndpointJct(GroupIndex, CurrentJctIndex, ptObj.ptref_Dn, TempJctIndex)
        OutletJctIndices.Add(TempJctIndex)

      Next CurrentJctIndex

      ' The same rule applies downstream, with ErrorFlag 4.
      OutletJctIndex = OutletJctIndices.Item(0)
      For sc = 1 To OutletJctIndices.Count - 1
        If OutletJctIndex <> OutletJctIndices.Item(sc) Then
          ErrorFlag = 4
          Exit Sub
        End If
      Next sc
#End Region

#Region "Set main structures"
      'set PumpStationInfo
      With PumpStationInfo
        .GroupIndex = GroupIndex
        .InletJctIndex = InletJctIndex
        .OutletJctIndex = OutletJctIndex
      End With 'PumpStationInfo
#End Region

    End Sub


#End Region

    ''' <summary>
    ''' Fills PumpStationInfo for a single pump junction: its group, the common upstream and
    ''' downstream endpoint junctions found by FindCommonEndpointJct, and a flow point count reset
    ''' to 0. ErrorFlag is 4 for a zero index, 2 for a group with subgroups, and 1 when the pump is
    ''' not in the group. On any error the structure is left as it was.
    ''' </summary>
    Friend Sub SetPumpStationClassObj(ByVal GroupIndex As Integer, ByVal PumpJctIndex As Integer, ByRef PumpStationInfo As PumpStationClass, ByRef ErrorFlag As Integer)

      Dim InletJctIndex, OutletJctIndex As Integer

      ErrorFlag = 0

      If GroupIndex = 0 Or PumpJctIndex = 0 Then
        ErrorFlag = 4
        Exit Sub
      ElseIf ComponentData.WkspGroups(GroupIndex).NumSubGroups > 0 Then
        ErrorFlag = 2
        Exit Sub
      End If

      With ComponentData.WkspGroups(GroupIndex)
        ' The group's object indices are set first, so the membership test and the endpoint
        ' searches see the current group contents.
        .SetObjectIndices()
        ' Membership is checked by the junction's Number, not by its index in JctObj.
        If .IsJctInGroup(JctObj(PumpJctIndex).Number) = False Then
          ErrorFlag = 1
          Exit Sub
        End If
      End With

#Region "Find inlet junction"
      FindCommonEndpointJct(GroupIndex, PumpJctIndex, ptObj.ptref_Up, InletJctIndex)
#End Region

#Region "Find outlet junction"
      FindCommonEndpointJct(GroupIndex, PumpJctIndex, ptObj.ptref_Dn, OutletJctIndex)
#End Region

#Region "Set main structures"
      'set PumpStationInfo
      With PumpStationInfo
        .PumpJctIndex = PumpJctIndex
        .GroupIndex = GroupIndex
        .InletJctIndex = InletJctIndex
        .OutletJctIndex = OutletJctIndex
        .NumFlowPoints = 0
      End With 'PumpStationInfo
#End Region

    End Sub

#End Region

#End Region

#End Region

End Module
