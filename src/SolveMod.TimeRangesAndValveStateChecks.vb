#Region "Imports"
Imports System.Math
Imports EGIS.ShapeFileLib
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid.Classic
Imports System.Numerics

#End Region

Partial Module SolveMod

    ' JctNumOfEqn(n) holds the Junction number of the nth flow rate

    Private Sub dbgPrintEqns()
        Debug.Print("NEQNS = " & ToSTR(NEQNS))
        For n = 1 To NEQNS
            Debug.Print("n= " & ToSTR(n) & " -- JctIndex= " & ToSTR(JctNumOfEqn(n)) & " : JctTag= " & ToSTR(JctObj(JctNumOfEqn(n)).Number))
        Next
    End Sub

    ''' <summary>
    ''' Gathers one pump output type over a span of time steps into TempArray2D(object, step). The
    ''' second index is the absolute step number, not an offset from timeStepStart. Because the
    ''' bounds are ByRef, the defaults and the clamp below are written back to the caller's
    ''' variables.
    ''' </summary>
    Private Sub GetPumpSumOutputVarsTimeRange(ByRef NumDataObjs As Integer, ByRef RowPumpIndex() As Integer, ByRef TempArray2D(,) As Double, ByRef OutType As pumpsumOutputEnum, ByRef Units As String, ByRef Index As Integer, ByRef ViscDataExist As Boolean, Optional ByRef ConvertUnits As Boolean = True, Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1)
        ' -1 means "from the first step"; TimeStepStop = -1 means "to TotalTimeSteps".
        If timeStepStart = -1 Then
            timeStepStart = 0
        End If
        If TimeStepStop = -1 Then
            TimeStepStop = TransientControl.TotalTimeSteps
        End If
        ' A reversed range collapses to the single step timeStepStart.
        If TimeStepStop < timeStepStart Then
            TimeStepStop = timeStepStart
        End If

        Dim tempArray() As Double
        ' Index = 0 fills rows 1..NumDataObjs. Any other Index fills only that row, so the other
        ' rows stay 0.
        If Index = 0 Then
            ReDim tempArray(NumDataObjs)
            ReDim TempArray2D(NumDataObjs, TimeStepStop) ' (0,-) are not populated because solver starts at t=1
        Else
            ReDim tempArray(Index)
            ReDim TempArray2D(Index, TimeStepStop)
        End If

        Dim RowIndex As Integer
        Dim i As Integer
        ' Frequency must be positive, since a zero step never advances RowIndex. Only every
        ' Frequency-th step is read: start 0, stop 10, Frequency 3 fills columns 0, 3, 6 and 9,
        ' and the other columns stay 0.
        For RowIndex = timeStepStart To TimeStepStop Step TransientControl.Frequency
            GetPumpSumOutputVars(NumDataObjs, RowPumpIndex, tempArray, OutType, Units, Index, ViscDataExist, ConvertUnits, RowIndex, False)

            If Index = 0 Then
                For i = 1 To NumDataObjs
                    TempArray2D(i, RowIndex) = tempArray(i)
                Next i
            Else
                TempArray2D(Index, RowIndex) = tempArray(Index)
            End If
        Next RowIndex
    End Sub

    ''' <summary>
    ''' Returns one pump's values for every step from 0 to TotalTimeSteps. Steps skipped by
    ''' Frequency stay 0 in ValuesOverTime.
    ''' </summary>
    Friend Sub GetPumpOutputVarsTimeRangeSinglePump(ByRef ValuesOverTime() As Double, ByRef NumTimeSteps As Integer, ByRef OutType As Integer, ByRef Units As String, ByRef ObjIndex As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByRef ViscDataExist As Boolean = False) 'OutType values and types are decoded below
        Dim RowIndex As Integer
        Dim tempArray(MaxJctIndex) As Double
        Dim OutArray(1) As Integer
        NumTimeSteps = TransientControl.TotalTimeSteps
        ReDim ValuesOverTime(NumTimeSteps)

        ' Wraps the single object in a one-element list at position 1, so the summary routine
        ' reads slot 1 of tempArray.
        OutArray(1) = ObjIndex
        For RowIndex = 0 To NumTimeSteps Step TransientControl.Frequency
            GetPumpSumOutputVars(1, OutArray, tempArray, OutType, Units, 1, ViscDataExist, ConvertUnits, RowIndex, True)
            ValuesOverTime(RowIndex) = tempArray(1)
        Next RowIndex
    End Sub

    ''' <summary>
    ''' Same span and Index rules as the pump version, for valve outputs.
    ''' </summary>
    Private Sub GetValveSumOutputVarsTimeRange(ByRef NumDataObjs As Integer, ByRef RowValveIndex() As Integer, ByRef TempArray2D(,) As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1)
        If timeStepStart = -1 Then
            timeStepStart = 0
        End If
        If TimeStepStop = -1 Then
            TimeStepStop = TransientControl.TotalTimeSteps
        End If
        If TimeStepStop < timeStepStart Then
            TimeStepStop = timeStepStart
        End If

        Dim tempArray() As Double
        If Index = 0 Then
            ReDim tempArray(NumDataObjs)
            ReDim TempArray2D(NumDataObjs, TimeStepStop) ' (0,-) are not populated because solver starts at t=1
        Else
            ReDim tempArray(Index)
            ReDim TempArray2D(Index, TimeStepStop)
        End If

        Dim RowIndex As Integer
        Dim i As Integer
        For RowIndex = timeStepStart To TimeStepStop Step TransientControl.Frequency
            GetValveSumOutputVars(NumDataObjs, RowValveIndex, tempArray, OutType, Units, Index, ConvertUnits, RowIndex, False)

            If Index = 0 Then
                For i = 1 To NumDataObjs
                    TempArray2D(i, RowIndex) = tempArray(i)
                Next i
            Else
                TempArray2D(Index, RowIndex) = tempArray(Index)
            End If

        Next RowIndex
    End Sub

    ''' <summary>
    ''' Same as the single pump version, for one valve.
    ''' </summary>
    Friend Sub GetValveOutputVarsTimeRangeSingleValve(ByRef ValuesOverTime() As Double, ByRef NumTimeSteps As Integer, ByRef OutType As Integer, ByRef Units As String, ByRef ObjIndex As Integer, Optional ByRef ConvertUnits As Boolean = True) 'OutType values and types are decoded below
        Dim RowIndex As Integer
        Dim tempArray(MaxJctIndex) As Double
        Dim OutArray(1) As Integer
        NumTimeSteps = TransientControl.TotalTimeSteps
        ReDim ValuesOverTime(NumTimeSteps)

        OutArray(1) = ObjIndex
        For RowIndex = 0 To NumTimeSteps Step TransientControl.Frequency
            GetValveSumOutputVars(1, OutArray, tempArray, OutType, Units, 1, ConvertUnits, RowIndex, True)
            ValuesOverTime(RowIndex) = tempArray(1)
        Next RowIndex
    End Sub

    ''' <summary>
    ''' Same span and Index rules as the pump version, for heat exchanger outputs.
    ''' </summary>
    Private Sub GetHexSumOutputVarsTimeRange(ByRef NumDataObjs As Integer, ByRef RowHexIndex() As Integer, ByRef TempArray2D(,) As Double, ByRef OutType As Integer, ByRef Units As String, ByRef Index As Integer, Optional ByRef ConvertUnits As Boolean = True, Optional ByRef timeStepStart As Integer = -1, Optional ByRef TimeStepStop As Integer = -1) 'OutType values and types are decoded below
        If timeStepStart = -1 Then
            timeStepStart = 0
        End If
        If TimeStepStop = -1 Then
            TimeStepStop = TransientControl.TotalTimeSteps
        End If
        If TimeStepStop < timeStepStart Then
            TimeStepStop = timeStepStart
        End If

        Dim tempArray() As Double
        If Index = 0 Then
            ReDim tempArray(NumDataObjs)
            ReDim TempArray2D(NumDataObjs, TimeStepStop) ' (0,-) are not populated because solver starts at t=1
        Else
            ReDim tempArray(Index)
            ReDim TempArray2D(Index, TimeStepStop)
        End If

        Dim RowIndex As Integer
        Dim i As Integer
        For RowIndex = timeStepStart To TimeStepStop Step TransientControl.Frequency
            GetHexSumOutputVars(NumDataObjs, RowHexIndex, tempArray, OutType, Units, Index, ConvertUnits, RowIndex, False)

            If Index = 0 Then
                For i = 1 To NumDataObjs
                    TempArray2D(i, RowIndex) = tempArray(i)
                Next i
            Else
                TempArray2D(Index, RowIndex) = tempArray(Index)
            End If
        Next RowIndex
    End Sub

    ''' <summary>
    ''' Same as the single pump version, for one heat exchanger.
    ''' </summary>
    Friend Sub GetHexOutputVarsTimeRangeSingleHex(ByRef ValuesOverTime() As Double, ByRef NumTimeSteps As Integer, ByRef OutType As Integer, ByRef Units As String, ByRef ObjIndex As Integer, Optional ByRef ConvertUnits As Boolean = True) 'OutType values and types are decoded below
        Dim RowIndex As Integer
        Dim tempArray(MaxJctIndex) As Double
        Dim OutArray(1) As Integer
        NumTimeSteps = TransientControl.TotalTimeSteps
        ReDim ValuesOverTime(NumTimeSteps)

        OutArray(1) = ObjIndex
        For RowIndex = 0 To NumTimeSteps Step TransientControl.Frequency
            GetHexSumOutputVars(1, OutArray, tempArray, OutType, Units, 1, ConvertUnits, RowIndex, True)
            ValuesOverTime(RowIndex) = tempArray(1)
        Next RowIndex
    End Sub

    ''' <summary>
    ''' Before solving, lists every auto-arranged tee/wye whose stored pipe order does not match the
    ''' order the auto-arrangement finds. In interactive mode the user can cancel the run. Tees with
    ''' a correction factor loss type are not checked.
    ''' </summary>
    Private Sub CheckDetailedTeeArrangement_PreSolver(Optional ByRef CancelFlag As Boolean = False)
        Dim count As Integer

        Dim strMsgList As New List(Of String)

        Dim tagList As New List(Of Integer)

        ' Declare lists necessary for the Input Grid Display on Form
        Dim AutoArrangeListUndefinedInts As New List(Of Tuple(Of Integer, Integer, Integer))
        Dim AutoArrangeList As New List(Of Tuple(Of Integer, Integer, Integer))

        Dim i As Integer
        For i = 1 To MaxJctIndex
            If JctObj(i).JctType = JunctionTypeEnum.TEE_AND_WYE Then
                If JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange Then
                    Dim hasEnumError As Boolean = False

                    ' Do nothing if arrangement mode is not SyncArrange, AutoArrange, or if from backward compatability UnKnownArrange was set to Auto
                    If ((JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.AutoArrange) Or (JctObj(i).JTeeWye.DiagramArrangementMode = TeeWye.arrangementMode.SyncArrange)) And (Not JctObj(i).JTeeWye.LossType = TeeWye.LossTypeEnum.CorrectionFactor) Then

                        ' retrieve the pipeNumber for the pipes only connected to the Tee if in AutoArrange
                        Dim JctPipeIdxInit As New List(Of Integer) From {-1, -1, -1, -1}
                        Dim JctPipeIdx(3) As Integer


                        Dim AutoArrangeLegOnRight As Integer
                        For n As Integer = 1 To 3
                            JctPipeIdxInit(n) = JctObj(i).PipeNumber(n)
                            JctPipeIdx(n) = JctObj(i).PipeNumber(n)
                        Next

                        Dim factoringGraphics As Integer
                        Dim success As Integer = 0
                        DetermineTeeWyeAutoArrangement(i, JctPipeIdxInit, AutoArrangeLegOnRight, factoringGraphics, success, False)
                        ' A zero success flag counts as a mismatch outright. Otherwise any pipe
                        ' whose stored number differs from the list after the call flags the
                        ' junction.
                        If Not success = 0 Then
                            For n As Integer = 1 To 3
                                If Not JctObj(i).PipeNumber(n) = JctPipeIdxInit(n) Then
                                    hasEnumError = True
                                    Exit For
                                End If
                            Next
                        Else
                            hasEnumError = True
                        End If


                        If hasEnumError Then
                            count += 1

                            tagList.Add(JctObj(i).Number)

                            ' Magnitudes are shown because pipe numbers here can carry a sign. The
                            ' three lists stay in step, one entry per flagged junction.
                            AutoArrangeListUndefinedInts.Add(New Tuple(Of Integer, Integer, Integer)(
                                                    Math.Abs(JctPipeIdxInit(1)), Math.Abs(JctPipeIdxInit(2)), Math.Abs(JctPipeIdxInit(3))))

                            AutoArrangeList.Add(New Tuple(Of Integer, Integer, Integer)(
                                                             Math.Abs(JctPipeIdx(1)), Math.Abs(JctPipeIdx(2)), Math.Abs(JctPipeIdx(3))))
                        End If
                    End If
                End If
            End If
        Next i

        ' In batch mode nothing is shown and CancelFlag is left untouched, so the solve goes
        ' ahead.
        If Not GlobalDeclarations.BatchMode Then
            If count > 0 Then
                Dim TeeArrangementInvalid_Form As New TeeArrangementInvalid_Form

                With TeeArrangementInvalid_Form.GRD_TeeArrangementInvalid
                    ' Row 0 is the header, so count junctions need count + 1 rows.
                    .Rows = count + 1
                    .Cols = 4

                    .TextMatrix(0, 0) = "Jct"
                    .TextMatrix(0, 1) = "Name"
                    .TextMatrix(0, 2) = "Pipes A, B, C via " & vbCrLf & "Tee/Wye Properties Window"
                    .TextMatrix(0, 3) = "Pipes A, B, C via " & vbCrLf & "Workspace Arrangement"
                    For j = 1 To count
                        ' The lists are 0-based while data rows start at 1.
                        Dim index As Integer = j - 1
                        .TextMatrix(j, 0) = ToSTR(tagList(index))
                        .TextMatrix(j, 1) = JctObj(JctIndexFromTag(tagList(index))).Name
                        .TextMatrix(j, 2) = ToSTR(AutoArrangeList(index).Item1) & "," &
                            ToSTR(AutoArrangeList(index).Item2) & "," &
                            ToSTR(AutoArrangeList(index).Item3)
                        .TextMatrix(j, 3) = ToSTR(AutoArrangeListUndefinedInts(index).Item1) & "," &
                            ToSTR(AutoArrangeListUndefinedInts(index).Item2) & "," &
                            ToSTR(AutoArrangeListUndefinedInts(index).Item3)
                    Next
                    .FixedAlignment(0) = AlignmentSettings.flexAlignCenterCenter
                    .FixedAlignment(1) = AlignmentSettings.flexAlignCenterCenter
                    .FixedAlignment(2) = AlignmentSettings.flexAlignCenterCenter
                    .FixedAlignment(3) = AlignmentSettings.flexAlignCenterCenter

                End With

                ' The progress form is the dialog's owner only while it is visible.
                If FORMSolutionProgress Is Nothing Then
                    TeeArrangementInvalid_Form.ShowDialog()
                Else
                    If (FORMSolutionProgress.Visible = True) Then
                        TeeArrangementInvalid_Form.ShowDialog(FORMSolutionProgress)
                    Else
                        TeeArrangementInvalid_Form.ShowDialog()
                    End If
                End If
                ' Only Cancel sets CancelFlag. It is never cleared here, so the caller's value
                ' stands otherwise.
                If TeeArrangementInvalid_Form.DialogResult = DialogResult.Cancel Then
                    CancelFlag = True
                End If
                TeeArrangementInvalid_Form.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any pump uses viscosity correction with Warman maximum efficiency and its
    ''' fluid is not a Bayer liquor. The message is skipped in batch mode, but the result is still
    ''' returned.
    ''' </summary>
    Private Function CheckJalbeliaWarmanCondition() As Boolean
        Dim ProjectFluidIndex As Integer
        Dim WarningShown As Boolean = False
        If EnableJalbeliaFeatures = False Then Return WarningShown 'Jalbelia Feature -- make sure it has been enabled.
        If NumberOfComponentTypes(eComponent.Pump) > 0 Then
            Dim tJctIndex As Integer
            For j As Integer = 1 To NumberOfComponentTypes(eComponent.Pump)
                tJctIndex = JctPump(j).JctIndex
                ' With variable density, each pump's fluid comes from its upstream pipe, or from
                ' its downstream pipe when submerged, as it then has none upstream. Otherwise
                ' fluid 1 is used.
                If SystemData.VariableProperties = VariablePropertyOption.VariableDensity Then
                    If Not JctObj(tJctIndex).JPump.SubmergedPump Then
                        ProjectFluidIndex = PipeObj(JctObj(tJctIndex).GetUpstreamPipeIndex(False)).FluidIndex
                    Else
                        ProjectFluidIndex = PipeObj(JctObj(tJctIndex).GetDownstreamPipeIndex).FluidIndex
                    End If
                Else
                    ProjectFluidIndex = 1
                End If

                If JctObj(tJctIndex).JPump.ViscosityCorrection And JctObj(tJctIndex).JPump.MaxEfficiencyType = PumpMaxEfficiencyfor.UseWarman Then
                    If Not SystemData.ProjectFluid(ProjectFluidIndex).FluidType = FluidCanteraObjectIdx.BayerLiquor Then
                        WarningShown = True
                        ' The first offending pump ends the scan, so at most one warning is shown.
                        Exit For
                    End If
                End If
            Next j

            If Not BatchMode Then
                If WarningShown Then
                    Dim S As String = "Jalbelia Implementation of the Warman Slurry Derating requires a Bayer Liquor to run."
                    ShowMessage(S, 0, 48, FORMSolutionProgress, -1, MessageBoxDefaultButton.Button1, Nothing, 0)
                End If
            End If
        End If
        Return WarningShown
    End Function

    ''' <summary>
    ''' Only check valves are tested. Any other junction type returns False.
    ''' </summary>
    Private Function CheckValveStateChange(ByRef JctIndex As Integer) As Boolean ' returns true if the check valve will be opened or closed 
        ' (based on if the value of the check valve would cause the valve to open or close) irrespective of whether or not it is allowed to change state, 
        ' i.e. UseCascade can prevent state changes.
        Dim CheckVal As CheckValve
        Dim PressUp As Single, PressDown As Single
        Dim LegIndex As Integer
        Dim Rho As Double
        Dim TempPipeIndex As Integer

        CheckValveStateChange = False
        If JctObj(JctIndex).JctType <> JunctionTypeEnum.CHECK_VALVE Then Exit Function
        LegIndex = JctObj(JctIndex).JctInWhichLeg
        CheckVal = JctObj(JctIndex).JCheckValve
        Select Case CheckVal.ValveState
            Case checkvalveOpenClosedEnum.checkvalveClosed
                TempPipeIndex = JctObj(JctIndex).PipeIndex(2)
                ' Density is taken in the downstream pipe, PipeIndex(2), at the magnitude of the
                ' leg flow.
                Rho = DensityStaticInPipe(TempPipeIndex, 1, Abs(SolverLegObj(LegIndex).FlowLeg))
                ' Close flow rate = close velocity in ft/s × density × reduced area. For example 2
                ' ft/s × 60 × 0.05 = 6 in the solver's flow units. It is recomputed on every call
                ' while the valve is closed.
                CheckVal.CloseFlowrateSolver = CheckVal.CloseVelocity * Convert_to_FPS(CheckVal.CloseVelocityUnits) * Rho * PipeObj(TempPipeIndex).Area(diaChangeEnum.diaSolverReduced)
                ' A valve held open by this special condition never reports a change.
                If JctObj(JctIndex).SpecialCondition = JctSpecialConditionEnum.jctSPECOpenCheckValve Then
                    'Leave check valve open. See DetermineInitialConditions
                Else
                    Select Case JctObj(JctIndex).JCheckValve.ValveInertiaModel
                        Case CheckValve.checkvalveInertiaType.SwingCheck
                            ' For swing and translating-disk models, the torque or force flag
                            ' alone decides. Without it, a flow of zero or less does. LegIndex 0
                            ' means the valve is not in a leg, and the flow test is skipped.
                            If JctObj(JctIndex).JCheckValve.SwingCheckValveClosedOnTorque Then
                                CheckValveStateChange = True
                            ElseIf LegIndex > 0 Then
                                If SolverLegObj(LegIndex).FlowLeg <= 0.0# Then CheckValveStateChange = True
                            End If
                        Case CheckValve.checkvalveInertiaType.TranslatingDisk
                            If JctObj(JctIndex).JCheckValve.TransCheckValveClosedOnForce Then
                                CheckValveStateChange = True
                            ElseIf LegIndex > 0 Then
                                If SolverLegObj(LegIndex).FlowLeg <= 0.0# Then CheckValveStateChange = True
                            End If

                        Case Else
                            If LegIndex = 0 Then Exit Function
                            ' The flow is signed along pipe 1's direction in the leg. The test
                            ' also requires a leg type below legtypePipe and no special condition
                            ' left from the last step.
                            If SolverLegObj(LegIndex).FlowLeg * SolverLegObj(LegIndex).GetPipeDirectionSign(JctObj(JctIndex).PipeIndex(1)) <= CheckVal.CloseFlowrateSolver And SolverLegObj(LegIndex).LegType < SolverLegObject.legtypeEnum.legtypePipe And JctObj(JctIndex).SpecialConditionSolver = JctSpecialConditionEnum.jctSPECnone Then ' it wasn't performed during the last time step
                                CheckValveStateChange = True
                            End If
                    End Select
                End If

            Case checkvalveOpenClosedEnum.checkvalveOpen
                ' An open valve reports a change only in XTS transient analysis. Every other
                ' analysis type returns False.
                If FORMMDI.AnalysisType = analysisTypeEnum.analysisTypeTransientXTS Then
                    PressUp = PipeObj(JctObj(JctIndex).PipeIndex(1)).OutputPressureStag(OutputDirection.inDirection)
                    PressDown = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputPressureStag(OutputDirection.outDirection)
                    If PressUp - PressDown > CheckVal.DeltaPressureSolver And JctObj(JctIndex).SpecialConditionSolver = JctSpecialConditionEnum.jctSPECnone Then 'it wasn't performed during the last time step
                        CheckValveStateChange = True
                    End If
                End If
        End Select
    End Function

    ''' <summary>
    ''' Returns True when the pressure would open a closed relief valve or close an open one.
    ''' TempPres is written only when CrackPressureType is 1; otherwise the caller's value is left
    ''' as it was.
    ''' </summary>
    Private Function ReliefValveStateChange(ByRef JctIndex As Integer, Optional ByRef TempPres As Single = 0) As Boolean 'return true if the relief valve will be opened  or closed
        ' (based on if the value of the relief valve would cause the valve to open or close) irrespective of whether or not it is allowed to change state, 
        ' i.e. UseCascade can prevent state changes.
        Dim Rel As ReliefValve
        Dim FromPipeIndex As Integer, ToPipeIndex As Integer
        Dim AcrossValveDelP As Single


        ReliefValveStateChange = False
        If JctObj(JctIndex).JctType <> JunctionTypeEnum.RELIEF_VALVE Then Exit Function
        Rel = JctObj(JctIndex).JReliefValve
        ' An open valve with manual closing is never reported as closing.
        If Rel.ValveState = reliefvalveOpenCloseEnum.reliefvalveOpen And Rel.ClosingType = reliefValveClosingType.ManualClose Then Exit Function

        If Rel.Balanced = True Then
            'Balanced relief valve.
            FromPipeIndex = JctObj(JctIndex).PipeIndex(1)
            ' Balanced valves compare a single pressure, not a difference, against PrCrack,
            ' PrCrackLow and PrBlowdown. Remote sensing replaces the upstream pipe reading. A
            ' ValveType other than 1, 2 or 3 leaves the pressure at 0.
            If Rel.UseRemoteSensing Then
                AcrossValveDelP = PipeObj(PipeIndexFromTag(Rel.RemotePipeNumber)).OutputPressureStatic(Rel.RemoteLocationType)
            Else
                Select Case Rel.ValveType
                    Case 1 'user defined exit --- use the static pressure of the upstream pipe
                        AcrossValveDelP = PipeObj(FromPipeIndex).OutputPressureStatic(2)
                    Case 2, 3 'full open exit or side outlet
                        AcrossValveDelP = PipeObj(FromPipeIndex).OutputPressureStag(2)
                End Select
            End If

            'the first condition the valve is completely closed and the static pressure in the upstream pipe exceeds the crack pressure in the valve.
            ' the second condition is that UseSurgeAnticiation (the valve opens above or below the crack pressure) and the static pressure in the upstream pipe is either less than
            ' the crack pressure below the normal crack pressure.

            If (AcrossValveDelP >= Rel.PrCrack Or (Rel.UseSurgeAnticipation And AcrossValveDelP <= Rel.PrCrackLow)) And Rel.ValveState = reliefvalveOpenCloseEnum.reliefvalveClosed Then 'then open the valve. The state changes to open if the valve is closed and the static pressure exceeds the crack pressure (Pr1 + Pr2) or (it is below the normal crack pressure but the close pressure has been reached and surge anticipation is being used)                
                ReliefValveStateChange = True
                'Turn on the Cracked flag                
                If Rel.UseSurgeAnticipation And AcrossValveDelP <= Rel.PrCrackLow Then
                    Rel.OpenedOnLowPressure = True
                    Rel.OpenedOnHighPressure = False
                Else
                    Rel.OpenedOnLowPressure = False
                    Rel.OpenedOnHighPressure = True
                End If
                Select Case Rel.CrackPressureType
                    Case 0
                        'ignore cracking pressure. Is Load Dependent.
                    Case 1 'Crack Pressure (entered by the user) 
                        If Rel.UseRemoteSensing = True Then
                            ' The pressure is reported in the remote high setpoint units when
                            ' remote sensing is on. Otherwise it uses the crack pressure units.
                            TempPres = ConvertPressure(AcrossValveDelP, "psia", Rel.RemoteSetpointHighUnits, -1)
                        Else
                            TempPres = ConvertPressure(AcrossValveDelP, "psia", Rel.CrackPressureUnits, -1)
                        End If
                End Select

            ElseIf AcrossValveDelP < Rel.PrBlowdown And Rel.ValveState = reliefvalveOpenCloseEnum.reliefvalveOpen And JctObj(JctIndex).SpecialConditionSolver = JctSpecialConditionEnum.jctSPECnone Then  'or close the valve. The State changes to closed if the valve is open (or cracked) and the pressure drops below the Blowdown Pressure
                ReliefValveStateChange = True
                Select Case Rel.CrackPressureType
                    Case 0
                        'ignore cracking pressure. Is Load Dependent.
                    Case 1 'Crack Pressure (entered by the user) 
                        TempPres = ConvertPressure(AcrossValveDelP, "psia", Rel.BlowdownPressureUnits, -1)
                End Select
            End If


        ElseIf Rel.Balanced = False Then
            'Non-Balanced relief valve.
            FromPipeIndex = JctObj(JctIndex).PipeIndex(1)

            ' Non-balanced valves use a pressure difference, hence "psid" below. Types 2 and 3
            ' subtract P_Exit, which is indexed by junction. Any other type leaves the difference
            ' at 0.
            Select Case Rel.ValveType
                Case 1 ' User defined exit
                    ToPipeIndex = JctObj(JctIndex).PipeIndex(2)
                    AcrossValveDelP = PipeObj(FromPipeIndex).OutputPressureStatic(2) - PipeObj(ToPipeIndex).OutputPressureStatic(1)
                Case 2 ' Full Open exit
                    AcrossValveDelP = PipeObj(FromPipeIndex).OutputPressureStag(2) - P_Exit(JctIndex)
                Case 3 ' Side Outlet
                    AcrossValveDelP = JctObj(JctIndex).OutputPressureStag - P_Exit(JctIndex)
            End Select

            ' The valve is completely closed and the pressure difference between the upstream and the downstream pipes is above the crack pressure
            If AcrossValveDelP >= Rel.PrCrackDiff And Rel.ValveState = reliefvalveOpenCloseEnum.reliefvalveClosed Then
                ' then open the valve. 
                ReliefValveStateChange = True

                Select Case Rel.CrackPressureType
                    Case 0
                        'ignore cracking pressure. Is Load Dependent.
                    Case 1 'Crack Pressure (entered by the user) 
                        TempPres = ConvertPressure(AcrossValveDelP, "psid", Rel.CrackPressureUnits, -1)
                End Select

            ElseIf AcrossValveDelP < Rel.PrBlowdownDiff And Rel.ValveState = reliefvalveOpenCloseEnum.reliefvalveOpen And JctObj(JctIndex).SpecialConditionSolver = JctSpecialConditionEnum.jctSPECnone Then
                ' then close the valve. The State changes to closed if the valve was open (or cracked) and the pressure dropped below the Blowdown Pressure
                ReliefValveStateChange = True
                Select Case Rel.CrackPressureType
                    Case 0
                        'ignore cracking pressure. Is Load Dependent.
                    Case 1 'Crack Pressure (entered by the user) 
                        TempPres = ConvertPressure(AcrossValveDelP, "psid", Rel.BlowdownPressureUnits, -1)
                End Select
            End If
        End If
    End Function

    ''' <summary>
    ''' Steady-state only. A control valve that failed open is returned to normal control once it
    ''' shows a positive pressure drop.
    ''' </summary>
    Private Sub CheckAndResetControlValveState(ByVal JctIndex As Integer)
        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then Exit Sub
        If JctObj(JctIndex).JctType <> JunctionTypeEnum.CONTROL_VALVE Then Exit Sub

        Dim LegHolder1 As Integer
        Dim DelP As Single
        Dim PipeIn As Integer
        Dim PipeOut As Integer
        Dim PressUp As Single
        Dim PressDown As Single

        With JctObj(JctIndex)
            ' Takes the leg on the side whose signed leg number is not positive. If neither side
            ' qualifies, the leg holding the downstream pipe is used.
            If .LegsAtJctSigned(1) > 0 Then
                LegHolder1 = .LegsAtJct(2)
            ElseIf .LegsAtJctSigned(2) > 0 Then
                LegHolder1 = .LegsAtJct(1)
            End If
            If LegHolder1 = 0 Then LegHolder1 = PipeObj(.PipeIndex(2)).PipeInWhichLeg
        End With

        With JctObj(JctIndex)
            If .JControlValve.SolverFailureState = ControlValve.controlvalveFailureStates.failureControlvalveopen And SolverLegObj(LegHolder1).LegType <> SolverLegObject.legtypeEnum.legtypeClosed Then
                LegHolder1 = SolverLegObj(LegHolder1).LastJctIndex 'this is only set >1 if the last junction is a control valve and the control valve failed.
                ' All three valve types use the same drop: pipe 1 inlet stagnation pressure minus
                ' pipe 2 outlet stagnation pressure. Any other type leaves DelP at 0, so the valve
                ' is not reset.
                Select Case .JControlValve.ValveType
                    Case controlvalveTypeEnum.PressureDrop
                        PressUp = PipeObj(JctObj(JctIndex).PipeIndex(1)).OutputPressureStag(OutputDirection.inDirection)
                        PressDown = PipeObj(JctObj(JctIndex).PipeIndex(2)).OutputPressureStag(OutputDirection.outDirection)
                        DelP = PressUp - PressDown
                    Case controlvalveTypeEnum.pressureupstreamstatic
                        PipeIn = JctObj(JctIndex).PipeIndex(1)
                        PipeOut = JctObj(JctIndex).PipeIndex(2)
                        PressUp = PipeObj(PipeIn).OutputPressureStag(OutputDirection.inDirection)
                        PressDown = PipeObj(PipeOut).OutputPressureStag(OutputDirection.outDirection)

                        DelP = PressUp - PressDown
                    Case controlvalveTypeEnum.PressureDownstreamStatic
                        PipeIn = JctObj(JctIndex).PipeIndex(1)
                        PipeOut = JctObj(JctIndex).PipeIndex(2)
                        PressUp = PipeObj(PipeIn).OutputPressureStag(OutputDirection.inDirection)
                        PressDown = PipeObj(PipeOut).OutputPressureStag(OutputDirection.outDirection)
                        DelP = PressUp - PressDown
                End Select

                ' Only a strictly positive drop clears the failure, the special condition and the
                ' failed flag. The valve is then set open.
                If DelP > 0.0# Then
                    .ModelStatus = ControlStates.TypicalState
                    .JControlValve.SolverFailureState = ControlValve.controlvalveFailureStates.NoFailure
                    .SpecialConditionSolver = JctSpecialConditionEnum.jctSPECnone
                    .JControlValve.ValveFailed = False
                    Call .PutJctState(jctstatusEnum.jctstatusOpen)
                End If
            End If
        End With
    End Sub

End Module
