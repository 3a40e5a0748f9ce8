' Runs checks and reports after a network solve. It tests open pipes against the project fluid's
' temperature limits and the enthalpy table's top pressure, and pushes a user-given closure tag
' along a solver leg until a junction stops it. It also sets a type and a solution status on every
' solver leg, and writes the energy totals and junction energy-balance warnings. All of these work
' on the shared PipeObj, JctObj, SolverLegObj and ComponentData arrays and report through
' MessageManager. DetermineLegsNew must run first, because it calls SetupSolverLegObjects to fill
' SolverLegObj, which DetermineLegStatus then reads. CloseLegByUser and DetermineLegStatus read
' the PipeClosedBy tags and ModelStatus values that earlier steps left on pipes and junctions.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math

Partial Module SolveMod

    ''' <summary>
    ''' Posts a range message for an open pipe whose inlet or outlet stagnation temperature lies
    ''' outside the project fluid's MinTemp/MaxTemp. It only runs for one combination of database
    ''' source, fluid type and independent variable type. For example, with MaxTemp 300, an inlet of
    ''' 310 and an outlet of 290, only the inlet-above-maximum message is added.
    ''' </summary>
    Private Sub ChkTempRange()

        Dim PipeName As String
        Dim Pipe As Integer
        Dim MaxTemp, MinTemp As Single
        ' Sized to MaxPipeIndex and read from index 1 by the pipe loop. They are only filled when
        ' UseOutputFileOnly is set.
        Dim TempIn(MaxPipeIndex), TempOut(MaxPipeIndex) As Double
        Dim ReadOutputFile As Boolean = False

        'OVERVIEW:  If component calculates fluid temp based upon enthalpy - then need to be sure
        'all still within table data.

        If ComponentData.SystemData.DatabaseSource <> 1 Then
            ' When any of the three guards fails, the sub returns before converting anything, so
            ' no temperature messages are produced.
            Exit Sub
        End If
        If ComponentData.SystemData.ProjectFluid(1).FluidType <> 1 Then
            Exit Sub
        End If
        If ComponentData.SystemData.ProjectFluid(1).IndependentVariableType <> 0 Then
            Exit Sub
        End If
        ' Both limits are converted from the fluid's own TemperatureUnits with an empty
        ' target-units argument before they are compared with the pipe temperatures below.
        MaxTemp = ConvertTemperature(ComponentData.SystemData.ProjectFluid(1).MaxTemp, ComponentData.SystemData.ProjectFluid(1).TemperatureUnits, "")
        MinTemp = ConvertTemperature(ComponentData.SystemData.ProjectFluid(1).MinTemp, ComponentData.SystemData.ProjectFluid(1).TemperatureUnits, "")

        ' In output-file mode, the temperatures come from GetPipeOutputVars with selectors 35 and
        ' 36 and ReadOutputFile set to True. Otherwise they come from the in-memory
        ' OutputTemperatureStag values.
        If UseOutputFileOnly Then
            ReadOutputFile = True
            GetPipeOutputVars(TempIn, 35, "", 0, False, False, -1, ReadOutputFile)
            GetPipeOutputVars(TempOut, 36, "", 0, False, False, -1, ReadOutputFile)
        End If

        For Pipe = 1 To MaxPipeIndex
            ' A pipe with a non-empty PipeClosedBy tag is skipped, so closed pipes never produce
            ' range messages.
            If String.IsNullOrEmpty(PipeObj(Pipe).PipeClosedBy) Then
                ' These are declared Single, so the Double values taken from TempIn/TempOut are
                ' narrowed before the comparisons.
                Dim PipeInletTemp, PipeOutletTemp As Single
                If UseOutputFileOnly Then
                    PipeInletTemp = TempIn(Pipe)
                    PipeOutletTemp = TempOut(Pipe)
                Else
                    PipeInletTemp = PipeObj(Pipe).OutputTemperatureStag(1)
                    PipeOutletTemp = PipeObj(Pipe).OutputTemperatureStag(2)
                End If

                PipeName = PipeObj(Pipe).NumberAndName(False, 1, True)

                ' The four tests are independent, so one pipe can raise both an inlet message and
                ' an outlet message. A limit of zero or less turns off that side of the check.
                If PipeInletTemp > MaxTemp AndAlso MaxTemp > 0.0! Then
                    Dim StringArray As New List(Of String)
                    StringArray.Add(PipeName)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeInletTempAboveMaxFluidTemp, StringArray, PipeObj(Pipe).Number, False)
                End If

                If PipeOutletTemp > MaxTemp AndAlso MaxTemp > 0.0! Then
                    Dim StringArray As New List(Of String)
                    StringArray.Add(PipeName)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeExitTempAboveMaxFluidTemp, StringArray, PipeObj(Pipe).Number, False)
                End If

                If PipeInletTemp < MinTemp AndAlso MinTemp > 0.0! Then
                    Dim StringArray As New List(Of String)
                    StringArray.Add(PipeName)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeInletTempBelowMinFluidTemp, StringArray, PipeObj(Pipe).Number, False)
                End If

                If PipeOutletTemp < MinTemp AndAlso MinTemp > 0.0! Then
                    Dim StringArray As New List(Of String)
                    StringArray.Add(PipeName)
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.PipeExitTempBelowMinFluidTemp, StringArray, PipeObj(Pipe).Number, False)
                End If
            End If
        Next Pipe

    End Sub
    Private Sub ChkTempRange_REFPROP()
    End Sub


    ''' <summary>
    ''' Issues at most one message when any open pipe's inlet or outlet stagnation pressure is above
    ''' the highest pressure point of the enthalpy table. The check only applies when the enthalpy
    ''' model is the table model.
    ''' </summary>
    Private Sub CheckEnthalpyDataMaxPressure()

        Dim Pipe As Integer
        Dim Pressure_EnthalpyValue As Single
        Dim MaxPressureInInputUnits As Single
        Dim Pressure_EnthalpyUnits As String
        Dim PipeName As String

        'OVERVIEW:  If component calculates fluid temp based upon enthalpy - then need to be sure
        'all still within table data.

        If ComponentData.SystemData.EnthalpyModel <> EnthalpyModelEnum.EnthalpyModelTable Then
            Exit Sub
        End If

        With ComponentData.SystemData.ProjectFluid(1)
            If .FluidType <> 1 Then
                Exit Sub
            End If
            If .IndependentVariableType <> 0 Then
                Exit Sub
            End If
            ' Under Option Compare Text, comparing with "" is also true for a Nothing string, so
            ' missing units end the check.
            If .Pressure_EnthalpyUnits = "" Then
                Exit Sub
            End If
            ' The entry at NumPressure_EnthalpyCurves - 1 is the last of that many points in a
            ' zero-based array, and it is taken as the table maximum. A value of zero or less
            ' means no usable table, so the sub returns.
            If .EnthalpyTablePressurePoint(.NumPressure_EnthalpyCurves - 1) <= 0.0! Then
                Exit Sub
            End If
            Pressure_EnthalpyValue = .EnthalpyTablePressurePoint(.NumPressure_EnthalpyCurves - 1)
            Pressure_EnthalpyUnits = .Pressure_EnthalpyUnits
        End With

        ' The table maximum is converted into the units used for the pipe pressures. The original
        ' value and its units are still kept for the message text.
        MaxPressureInInputUnits = ConvertPressure(Pressure_EnthalpyValue, Pressure_EnthalpyUnits, "", -1.0!)
        ' A converted value of zero or less gives no usable limit, so no comparison is made.
        If MaxPressureInInputUnits <= 0.0! Then Exit Sub


        ' The loop stops at the first open pipe over the limit. If pipes 3 and 7 both exceed it,
        ' only one message is added, at pipe 3.
        For Pipe = 1 To MaxPipeIndex
            If String.IsNullOrEmpty(PipeObj(Pipe).PipeClosedBy) Then

                If PipeObj(Pipe).OutputPressureStag(1) > MaxPressureInInputUnits _
                    OrElse PipeObj(Pipe).OutputPressureStag(2) > MaxPressureInInputUnits Then

                    Dim StringArray As New List(Of String)
                    StringArray.Add(CStr(Pressure_EnthalpyValue))
                    StringArray.Add(Pressure_EnthalpyUnits)
                    ' The message carries the table value in its own units and is given -1 in
                    ' place of a pipe number, because it is not tied to one pipe.
                    MessageManager.addMessage(MessageMgr.messageTypeEnum.ExceededEnthalpyTableMaxPressure, StringArray, -1, False)
                    Exit For
                End If
            End If
        Next Pipe

    End Sub
    ''' <summary>
    ''' Walks the pipes of solver leg LegIndex in order, giving each pipe the closure tag and the
    ''' status that GetStatusFromClosedBy derives from it. At each junction it reaches, it decides
    ''' whether the closure may pass through (Save nonzero) or must stop there. If the walk is
    ''' halted at a far-end junction, StoppedInLeg is set to -1, the sub returns, and the remaining
    ''' pipes of the leg keep their earlier status.
    ''' </summary>
    Private Sub CloseLegByUser(ByRef LegIndex As Integer, ByRef ClosedByTag As String, ByRef StoppedInLeg As Integer)

        Dim Status As Integer
        Dim PipeIndex As Integer
        Dim Part As Integer
        Dim JctIndex As Integer
        Dim Leg As Integer
        Dim NumPipesWithJct As Integer
        Dim NextPipeIndex As Integer
        Dim Save As Integer
        Dim ClosedByTagString As String
        Dim OccupiedPipes As Integer

        'OVERVIEW:  Need to set all Pipe and Jct status for legs closed by user.
        'Logic is below.

        Part = 0
        ' StoppedInLeg is cleared first, so a caller sees -1 only when this call stopped partway
        ' along the leg.
        StoppedInLeg = 0
        ClosedByTagString = ClosedByTag

        'set first Pipe status and ClosedBy attributes
        PipeIndex = SolverLegObj(LegIndex).PipeIndex(1)
        ' The first pipe is tagged before the loop, and the loop's first pass tags it again.
        PipeObj(PipeIndex).PipeClosedBy = ClosedByTagString
        Status = GetStatusFromClosedBy(ClosedByTagString)

        For Leg = 1 To SolverLegObj(LegIndex).NumPipes
            PipeIndex = SolverLegObj(LegIndex).PipeIndex(Leg)
            ' A pipe whose ModelStatus is 1 keeps that value. Every other pipe in the leg takes
            ' the derived status.
            If PipeObj(PipeIndex).ModelStatus <> 1 Then
                PipeObj(PipeIndex).ModelStatus = Status
            End If
            PipeObj(PipeIndex).PipeClosedBy = ClosedByTagString
            ' Part drives the junctions visited. On the first pipe, pass one (Part 0 to 1) handles
            ' FirstJctIndex and pass two handles that pipe's other end. Every later pipe runs one
            ' pass (Part already 2) for the end that is not the junction handled last. So a
            ' two-pipe leg visits three junctions.
            Do
                If Part = 0 Then
                    'first time through
                    Part = 1 'need to know on second through that are continuing on in Pipe stack
                    JctIndex = SolverLegObj(LegIndex).FirstJctIndex 'set - will get next below
                Else
                    ' The next junction is whichever end of the current pipe differs from the
                    ' junction just handled, so the walk works for pipes stored in either
                    ' direction.
                    If PipeObj(PipeIndex).UpstreamJctIndex = JctIndex Then
                        Part = 2
                        JctIndex = PipeObj(PipeIndex).DownstreamJctIndex
                    Else
                        Part = 2
                        JctIndex = PipeObj(PipeIndex).UpstreamJctIndex
                    End If
                End If
                Dim DynamicClosedByTag As String = ""

                ' Junction index 0 means the line ends here. Save stays 0 in that case, so at a
                ' far end this also sets StoppedInLeg.
                If JctIndex = 0 Then
                    Save = 0 'Jct is end of line
                Else
                    ' The default -1 lets the closure pass through. Each junction-type branch
                    ' below may reset Save to 0 to stop it.
                    Save = -1
                    If JctObj(JctIndex).JctType = JunctionTypeEnum.BRANCH Then
                        'see if can be closed by user at this Jct
                        'Apply to all continuers
                        OccupiedPipes = 0
                        ' Counts "occupied" neighbours, meaning adjacent pipes with ModelStatus 0
                        ' that belong to another leg. The same count is repeated for the
                        ' branch-like, tee/valve and spray cases.
                        For NextPipeIndex = 1 To JctObj(JctIndex).NumberOfPipes
                            Dim AdjPipeIndex As Integer = GetNthPipeIndex(JctIndex, NextPipeIndex, False)
                            If AdjPipeIndex > 0 Then
                                If PipeObj(AdjPipeIndex).ModelStatus = 0 And PipeObj(AdjPipeIndex).PipeInWhichLeg <> LegIndex Then
                                    OccupiedPipes += 1
                                End If
                            End If
                        Next NextPipeIndex
                        ' For example, a three-pipe branch whose other two pipes are both occupied
                        ' gives OccupiedPipes 2 and stops the closure. With only one occupied,
                        ' BuildClosedByTags may supply a junction-specific tag instead.
                        If JctObj(JctIndex).NumberOfPipes > 2 And OccupiedPipes > 1 Then
                            Save = 0
                        ElseIf JctObj(JctIndex).JBranch.IsThereBoundaryFlow And OccupiedPipes > 0 Then
                            Save = 0
                        ElseIf JctObj(JctIndex).NumberOfPipes > 2 Then
                            'check for complete close - dynamicclosedbytag
                            BuildClosedByTags(JctIndex, LegIndex, DynamicClosedByTag, NumPipesWithJct)
                        End If

                    ElseIf IsBranchType(JctIndex) Then
                        'see if can be closed by user at this Jct
                        'Apply to all continuers
                        OccupiedPipes = 0
                        For NextPipeIndex = 1 To JctObj(JctIndex).NumberOfPipes
                            Dim AdjPipeIndex As Integer = GetNthPipeIndex(JctIndex, NextPipeIndex, False)
                            If AdjPipeIndex > 0 Then
                                If PipeObj(AdjPipeIndex).ModelStatus = 0 And PipeObj(AdjPipeIndex).PipeInWhichLeg <> LegIndex Then
                                    OccupiedPipes += 1
                                End If
                            End If
                        Next NextPipeIndex
                        If JctObj(JctIndex).NumberOfPipes > 2 And OccupiedPipes > 1 Then
                            Save = 0
                        ElseIf JctObj(JctIndex).NumberOfPipes > 2 Then
                            'check for complete close - dynamicclosedbytag
                            BuildClosedByTags(JctIndex, LegIndex, DynamicClosedByTag, NumPipesWithJct)
                        End If

                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.PRESSURE_KNOWN Then
                        'pass through
                        If JctObj(JctIndex).NumberOfPipes > 1 Then
                            Save = 0
                        End If
                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.TANK Then
                        'pass through
                        If JctObj(JctIndex).NumberOfPipes > 1 Then
                            Save = 0
                        End If
                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.SURGE_TANK Then
                        'pass through PRESSURE REFERENCE
                        If JctObj(JctIndex).IsReferencePressure And JctObj(JctIndex).NumberOfPipes > 1 Then
                            Save = 0
                        End If
                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.TEE_AND_WYE _
                        Or JctObj(JctIndex).JctType = JunctionTypeEnum.THREE_WAY_VALVE Then
                        'check for related pump status AND that one of remaining Pipes are closed
                        OccupiedPipes = 0
                        For NextPipeIndex = 1 To JctObj(JctIndex).NumberOfPipes
                            Dim AdjPipeIndex As Integer = GetNthPipeIndex(JctIndex, NextPipeIndex, False)
                            If AdjPipeIndex > 0 Then
                                If PipeObj(AdjPipeIndex).ModelStatus = 0 And PipeObj(AdjPipeIndex).PipeInWhichLeg <> LegIndex Then
                                    OccupiedPipes += 1
                                End If
                            End If
                        Next NextPipeIndex
                        ' A tee, wye or three-way valve stops the closure only when two or more
                        ' other-leg pipes are occupied. Otherwise it goes on and builds a dynamic
                        ' tag.
                        If OccupiedPipes > 1 Then
                            Save = 0
                        Else
                            'need to set all pipes related to this pump in leg closed trail AND to this leg closing at this junction
                            BuildClosedByTags(JctIndex, LegIndex, DynamicClosedByTag, NumPipesWithJct)
                        End If

                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                        ' A control valve with ModelStatus 5 stops the closure but still gets the
                        ' leg's tag directly, since the Save block below will not run for it.
                        If JctObj(JctIndex).ModelStatus = 5 Then
                            Save = 0
                            JctObj(JctIndex).JctClosedBy = ClosedByTagString
                        ElseIf JctObj(JctIndex).JControlValve.ValveType <> 3 Then
                            ' With Option Strict Off, And evaluates both sides here. A valve that
                            ' is not always-controlling and whose state is not inadequate stops
                            ' the closure.
                            If Not JctObj(JctIndex).JControlValve.AlwaysControl _
                                And JctObj(JctIndex).GetJctState <> jctstatusEnum.jctstatusInadequate Then
                                Save = 0
                            End If
                        End If

                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.CHECK_VALVE Then
                        ' A check valve never sets Save to 0. With ModelStatus 5 it is tagged, and
                        ' the closure carries on past it.
                        If JctObj(JctIndex).ModelStatus = 5 Then
                            JctObj(JctIndex).JctClosedBy = ClosedByTagString
                        End If

                    ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.SPRAY Then
                        OccupiedPipes = 0
                        For NextPipeIndex = 1 To JctObj(JctIndex).NumberOfPipes
                            Dim AdjPipeIndex As Integer = GetNthPipeIndex(JctIndex, NextPipeIndex, False)
                            If AdjPipeIndex > 0 Then
                                If PipeObj(AdjPipeIndex).ModelStatus = 0 And PipeObj(AdjPipeIndex).PipeInWhichLeg <> LegIndex Then
                                    OccupiedPipes += 1
                                End If
                            End If
                        Next NextPipeIndex
                        ' For a spray junction, two or more occupied pipes stop the closure. So
                        ' does an open junction (ModelStatus 0) with any occupied pipe, unless
                        ' SpecialConditionSolver is 1.
                        If JctObj(JctIndex).NumberOfPipes > 1 And OccupiedPipes > 1 Then
                            Save = 0
                        ElseIf JctObj(JctIndex).ModelStatus = 0 And OccupiedPipes > 0 And JctObj(JctIndex).SpecialConditionSolver <> 1 Then
                            Save = 0
                        ElseIf JctObj(JctIndex).NumberOfPipes > 1 Then
                            BuildClosedByTags(JctIndex, LegIndex, DynamicClosedByTag, NumPipesWithJct)
                        End If
                    End If
                End If

                ' Under Option Strict Off, any nonzero Integer is taken as True here.
                If Save Then

                    'must be same status as Pipe - OR tag in to say had connected to something else and would have been open
                    'if same status - already closed - done

                    Select Case JctObj(JctIndex).ModelStatus
                        ' Junctions already at ModelStatus 1 or 5 keep it, and 2 or 7 are left for
                        ' later resolution. Only other values take the leg's status.
                        Case 1, 5
                            'skip
                        Case 2, 7
                            'skip till resolved
                        Case Else
                            JctObj(JctIndex).ModelStatus = Status
                    End Select

                    ' A tag built by BuildClosedByTags takes precedence over the leg's own tag.
                    If Not String.IsNullOrEmpty(DynamicClosedByTag) Then
                        JctObj(JctIndex).JctClosedBy = DynamicClosedByTag
                    Else
                        JctObj(JctIndex).JctClosedBy = ClosedByTagString
                    End If

                ElseIf Part = 2 Then
                    'Closure of leg by user stopped because Jct could not be closed by user
                    StoppedInLeg = -1 'note that stopped in leg
                    ' Save is 0 but Part is 1 only when the first junction blocks. That case does
                    ' not stop the walk, which goes on to the first pipe's other end.
                    Exit Sub
                End If

            Loop Until Part = 2
        Next Leg

    End Sub

    ''' <summary>
    ''' Optionally posts a progress line to the solution progress list, then builds the solver legs
    ''' through SetupSolverLegObjects. IncludeClosed is passed on unchanged.
    ''' </summary>
    Friend Sub DetermineLegsNew(ByRef IncludeClosed As Boolean,
                            Optional ByRef ShowFormIterateMessages As Boolean = False)

        Dim SolverLeg As Integer
        Dim JctIndex, Pipe As Integer
        Dim NumSolverLegs_Done As Boolean
        Dim TotSolverLegs As Integer

        If ShowFormIterateMessages Then
            Dim MessageString As String = "Determining connectivity..."
            AddMessageToIterateForm(MessageString)
            ' Scrolls the list to its newest item, and DoEvents lets the form repaint before the
            ' work that follows.
            FORMSolutionProgress.LST_Message.TopIndex = FORMSolutionProgress.LST_Message.Items.Count - 1
            Application.DoEvents()
        End If

        SetupSolverLegObjects(IncludeClosed)

        TotSolverLegs = NumSolverLegObjs
        If TotSolverLegs < 1 Then TotSolverLegs = 1

    End Sub
    ''' <summary>
    ''' Gives each solver leg a LegType from its end junctions, then walks the leg from
    ''' FirstJctIndex pipe by pipe, writing a SolutionStatus to the junctions and pipes it passes.
    ''' That status is 8 for a leg whose starting pipe carries a closure tag, and 0 otherwise.
    ''' </summary>
    Friend Sub DetermineLegStatus(Optional ByRef ShowFormIterateMessages As Boolean = False)

        Dim JctIndex As Integer
        Dim PipeIndex As Integer
        Dim Leg As Integer
        Dim LegIndex As Integer
        Dim OtherLeg As Integer

        Dim Pipe As Integer
        Dim ToLegs As Integer
        Dim Found As Integer

        Dim PipeStatusSet As Integer
        Dim LabIndex As Integer

        If ShowFormIterateMessages Then
            ' The line is only posted when a form named FormIterate is loaded and the progress
            ' form is visible.
            If IsFormLoaded("FormIterate") = True Then
                If FORMSolutionProgress.Visible Then
                    Dim MessageString As String = "Determining status..."
                    AddMessageToIterateForm(MessageString)
                End If
            End If
        End If

        For LegIndex = 1 To NumSolverLegObjs
            ' Each leg starts as variable. The end-junction checks below run in a fixed order, so
            ' a later match overrides an earlier one.
            SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeVariable 'initialize

            PipeStatusSet = 0 'need to know initialize

            If JctObj(SolverLegObj(LegIndex).FirstJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                JctIndex = SolverLegObj(LegIndex).FirstJctIndex
                ' A PSV at the first junction makes the leg directly dependent, and an FCV there
                ' makes it internally set.
                If JctIsPSV(JctIndex) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect
                ElseIf JctIsFCV(JctIndex) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeSetInternal
                End If
            End If
            If JctObj(SolverLegObj(LegIndex).LastJctIndex).JctType = JunctionTypeEnum.CONTROL_VALVE Then
                JctIndex = SolverLegObj(LegIndex).LastJctIndex
                JctIndex = SolverLegObj(LegIndex).LastJctIndex
                ' At the last junction, a PRV rather than a PSV gives the directly dependent type.
                If JctIsPRV(JctIndex) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect
                ElseIf JctIsFCV(JctIndex) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeSetInternal
                End If
            End If

            If JctObj(SolverLegObj(LegIndex).FirstJctIndex).JctType = JunctionTypeEnum.PUMP Then
                JctIndex = SolverLegObj(LegIndex).FirstJctIndex
                If JctIsControlSuctionPressurePump(JctIndex) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect
                End If
            End If
            If JctObj(SolverLegObj(LegIndex).LastJctIndex).JctType = JunctionTypeEnum.PUMP Then
                JctIndex = SolverLegObj(LegIndex).LastJctIndex
                If JctIsControlDischargePressurePump(JctIndex) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependentDirect
                End If
            End If
            If JctObj(SolverLegObj(LegIndex).FirstJctIndex).JctType = JunctionTypeEnum.WEIR Then
                SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeDependent
            End If
            If JctObj(SolverLegObj(LegIndex).FirstJctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE Then
                JctIndex = SolverLegObj(LegIndex).FirstJctIndex
                ' A relief valve at the first junction with ValveType 1 and ValveState 0 resets
                ' the leg to variable, even if an earlier check changed it.
                If JctObj(JctIndex).JReliefValve.ValveType = 1 And
                    JctObj(JctIndex).JReliefValve.ValveState = 0 Then 'set to variable
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeVariable
                End If
            End If

            With SolverLegObj(LegIndex)
                JctIndex = .FirstJctIndex
                PipeIndex = .PipeIndex(1)

                ' The leg's pipe list may begin at the other end. If PipeIndex(1) does not touch
                ' FirstJctIndex, the walk starts from LastPipeIndex(False) instead.
                If PipeObj(PipeIndex).UpstreamJctIndex <> JctIndex _
                   And PipeObj(PipeIndex).DownstreamJctIndex <> JctIndex Then
                    PipeIndex = .LastPipeIndex(False)
                End If
            End With

            If PipeIndex > 0 Then
                ' A starting pipe with a closure tag makes the leg closed and sets PipeStatusSet
                ' to 8. That value then flows into every status this walk writes.
                If Not String.IsNullOrEmpty(PipeObj(PipeIndex).PipeClosedBy) Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed
                    PipeStatusSet = 8
                End If
            End If

            Do
                ' None of these junction checks apply once the leg is closed. A closed relief
                ' valve of type 1 or 2 closes the leg only while its ModelStatus is 0, and type 1
                ' also needs SpecialConditionSolver 0.
                If JctObj(JctIndex).JctType = JunctionTypeEnum.RELIEF_VALVE _
                   And Not SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed _
                   And ReliefValveType(JctIndex) <= 2 _
                   And JctObj(JctIndex).GetJctState = jctstatusEnum.jctstatusClosed Then 'RV/PC determination
                    Select Case ReliefValveType(JctIndex)
                        Case 2
                            If JctObj(JctIndex).ModelStatus = 0 Then _
                                SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed
                        Case 1
                            If JctObj(JctIndex).ModelStatus = 0 _
                               And JctObj(JctIndex).SpecialConditionSolver = 0 Then _
                                SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed
                    End Select

                ElseIf IsDeadEndType(JctIndex) _
                    And Not SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed
                ElseIf JctObj(JctIndex).JctType = JunctionTypeEnum.FLOW_KNOWN _
                    And Not JctObj(JctIndex).IsReferencePressure And Not SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                    'reference pressure
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeSetExternal
                ElseIf JctIsFlowPump(JctIndex) And Not SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeClosed Then
                    'flow control
                    SolverLegObj(LegIndex).LegType = SolverLegObject.legtypeEnum.legtypeSetInternal
                End If

                'need to determine if there are others legs attached to this Jct
                'And know if type of pipe stack that could determine status for this leg.
                If JctObj(JctIndex).NumLegsAtJct < JctObj(JctIndex).NumberOfPipes Then
                    'more legs at Jct
                ElseIf JctObj(JctIndex).NumLegsAtJct > 1 Then
                    'mutilegs attached to Jct.   If open, stop below
                    Found = True
                    ' Found is an Integer holding True (-1) or False (0), which works under Option
                    ' Strict Off.
                    For Leg = 1 To JctObj(JctIndex).NumLegsAtJct
                        OtherLeg = JctObj(JctIndex).LegsAtJct(Leg)
                        If LegIndex <> OtherLeg And
                           SolverLegObj(OtherLeg).LegType <> SolverLegObject.legtypeEnum.legtypeClosed Then
                            Found = False
                            Exit For
                        End If
                    Next Leg
                    If Found = True Then
                        'ok to set Jct and can set Pipes
                        JctObj(JctIndex).SolutionStatus = PipeStatusSet
                    Else
                        'close Jct and Pipes
                        JctObj(JctIndex).SolutionStatus = 0
                    End If
                Else
                    'no more legs at Jct
                    If IsKnownPressure(JctIndex) Then
                        JctObj(JctIndex).SolutionStatus = 0
                    Else
                        JctObj(JctIndex).SolutionStatus = PipeStatusSet
                    End If
                End If

                ' The loop ends unless the walk can step on. That requires not being at
                ' LastJctIndex and still having a pipe. The junction stepped to is handled at the
                ' top of the next pass.
                LabIndex = -1
                If JctIndex <> SolverLegObj(LegIndex).LastJctIndex _
                    And PipeIndex > 0 Then
                    LabIndex = 0
                    PipeObj(PipeIndex).SolutionStatus = PipeStatusSet
                    ' After stamping the pipe, the walk moves to that pipe's far junction, whose
                    ' status is then settled before the next pipe is chosen.
                    JctIndex = PipeObj(PipeIndex).GetOtherJctIndex(JctIndex)

                    With JctObj(JctIndex)
                        ' A junction inside the leg (no legs counted at it) is treated as
                        ' two-pipe, and the walk takes whichever of its two pipes it did not
                        ' arrive on.
                        If .NumLegsAtJct = 0 Then
                            .SolutionStatus = PipeStatusSet
                            If .PipeIndex(1) = PipeIndex Then
                                PipeIndex = .PipeIndex(2)
                            Else
                                PipeIndex = .PipeIndex(1)
                            End If
                        ' When no legs at the junction are open and LegType is below 8, the walk
                        ' looks for another pipe there that belongs to this leg. If none is found,
                        ' Pipe stays 0 and the walk stops after this junction.
                        ElseIf .NumOpenLegsAtJct = 0 _
                            And SolverLegObj(LegIndex).LegType < 8 Then
                            .SolutionStatus = PipeStatusSet
                            Pipe = 0
                            For Leg = 1 To .NumberOfPipes
                                ToLegs = GetNthPipeIndex(JctIndex, Leg, False)
                                If ToLegs > 0 And ToLegs <> PipeIndex Then
                                    If PipeObj(ToLegs).PipeInWhichLeg = LegIndex Then
                                        Pipe = ToLegs
                                        Exit For
                                    End If
                                End If
                            Next Leg
                            PipeIndex = Pipe
                        Else
                            If .NumLegsAtJct = .NumberOfPipes Then
                                .SolutionStatus = PipeStatusSet
                            End If
                            ' Any other junction stops the walk. It only gets the status when
                            ' every pipe there carries a leg.
                            PipeIndex = 0
                        End If
                    End With
                End If

            Loop While LabIndex = 0

        Next LegIndex

    End Sub

    Private Function DP_PumpSuctionControl(ByRef jct As Integer, ByRef Leg As Integer) As Single

    End Function

    ''' <summary>
    ''' Steady-state only. Writes total energy inflow and outflow to the general output list,
    ''' converted from Btu/s into preferred-unit slot 25 with the configured digit count.
    ''' </summary>
    Public Sub DispGenEnergy()

        Dim EnergyUnits As String
        Dim OutputEnergyVal As Single

        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then
            Exit Sub
        End If

        EnergyUnits = ComponentData.ParameterData.PreferredUnits(25)

        ' TotalInFlowEnergy(1) is used as the inflow total and TotalInFlowEnergy(-1) as the
        ' outflow total, matching the labels added below.
        OutputEnergyVal = Convert_From_Btu_p_s(EnergyUnits) * TotalInFlowEnergy(1)

        FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Total Energy Inflow", "", "", "", "", "", "") _
                               & "= " & FormattedNumber(OutputEnergyVal, OutputEnergyVal, OutputEnergyVal,
                                                        ComponentData.OutputData.Digits) & " " & GetCustomDisplayUnit(25, EnergyUnits.Trim))

        OutputEnergyVal = Convert_From_Btu_p_s(EnergyUnits) * TotalInFlowEnergy(-1)

        FORMOutput.LST_GeneralOutput.Items.Add(LanguageObj.GetLangString(LangGroupEnum.langgroupOVERALL_VALUES, "Total Energy Outflow", "", "", "", "", "", "") _
                               & "= " & FormattedNumber(OutputEnergyVal, OutputEnergyVal, OutputEnergyVal,
                                                        ComponentData.OutputData.Digits) & " " & GetCustomDisplayUnit(25, EnergyUnits.Trim))

    End Sub

    ''' <summary>
    ''' Steady-state only. For each junction that is not known-pressure, FCV, heat exchanger, pump
    ''' or flow-known, it computes an energy imbalance and posts a warning when the imbalance is too
    ''' large. It then flags two-pipe junctions whose inlet and outlet stagnation enthalpies differ.
    ''' </summary>
    Public Sub DispGenEnergyBal()
        Dim Jct As Integer
        Dim EnergyBalance As Single
        Dim TempError As Integer
        Dim EnergyUnits As String
        Dim StrArr As List(Of String)

        Dim TrefJct As Double
        Dim PipeNum As Integer
        Dim InFlowTemperature As Double
        Dim MaxEnergy As Single

        If FORMMDI.AnalysisType <> analysisTypeEnum.analysisTypeSteady Then Exit Sub
        ' When both the temperature/enthalpy and flow tolerances are of type 1, the looser of the
        ' two absolute tolerances scales the threshold. Otherwise only the temperature/enthalpy
        ' tolerance does.
        If ComponentData.SolutionData.TemperatureEnthalpyType = 1 _
           And ComponentData.SolutionData.FlowType = 1 Then
            MaxEnergy = CSng(Maximum(AbsTemperatureEnthalpyTolerance, AbsFlowTolerance))
        Else
            MaxEnergy = AbsTemperatureEnthalpyTolerance
        End If

        EnergyUnits = ComponentData.ParameterData.PreferredUnits(25)

        For Jct = 1 To MaxJctIndex
            If Not IsKnownPressure(Jct) And Not JctIsFCV(Jct) _
              And JctObj(Jct).JctType <> JunctionTypeEnum.HEAT_EXCH _
              And JctObj(Jct).JctType <> JunctionTypeEnum.PUMP _
              And JctObj(Jct).JctType <> JunctionTypeEnum.FLOW_KNOWN Then

                TrefJct = CalcTRef(Jct)
                TempError = 0

                ' With no junction flow, the imbalance is the whole energy flowing in. For
                ' example, an inflow of 3 gives an EnergyBalance of 3.
                If JctObj(Jct).FlowJct = 0 Then
                    EnergyBalance = Abs(FlowEnergyIntoJct(Jct))
                Else
                    ' At a source junction, the junction flow times the inflow temperature is used
                    ' directly when BoundaryTempEnthFlag is 1. Otherwise that temperature is first
                    ' turned into enthalpy by H_From_T, at the junction's stagnation pressure, for
                    ' its first pipe.
                    If JctFluidSource(Jct) Then
                        If JctObj(Jct).JBranch.BoundaryTempEnthFlag = 1 Then
                            EnergyBalance = Abs((FlowEnergyIntoJct(Jct)) - (JctObj(Jct).FlowJct * Temperature_InFlowPipe(Jct)))
                        Else
                            PipeNum = JctObj(Jct).PipeIndex(1)
                            InFlowTemperature = CommonNumbers.CDouble(CStr(Temperature_InFlowPipe(Jct)), False, False)
                            EnergyBalance = Abs((FlowEnergyIntoJct(Jct) - JctObj(Jct).FlowJct * H_From_T(InFlowTemperature, JctObj(Jct).OutputPressureStag, PipeNum)))
                        End If
                    Else
                        ' At a non-source junction, the junction flow is multiplied by the
                        ' junction's output stagnation enthalpy before being subtracted from the
                        ' energy flowing in.
                        EnergyBalance = Abs((FlowEnergyIntoJct(Jct)) - (JctObj(Jct).FlowJct * JctObj(Jct).OutputEnthalpyStag))
                    End If
                End If
                ' With type 0 the limit is ten times the largest single-pipe energy into the
                ' junction. Otherwise it is scaled by MaxEnergy too, so MaxFlowEnergyIntoJct 50
                ' and MaxEnergy 0.001 give a limit of 0.5.
                If ComponentData.SolutionData.TemperatureEnthalpyType = 0 Then
                    'if imbalance is greater than 10 times max possible in one Pipe then issue error message
                    If EnergyBalance > 10 * MaxFlowEnergyIntoJct(Jct) Then TempError = -1
                Else
                    If EnergyBalance > 10 * MaxEnergy * MaxFlowEnergyIntoJct(Jct) Then TempError = -1
                End If
                ' TempError holds -1, and True converts to -1 in Visual Basic, so this test
                ' matches the flag set above.
                If TempError = True Then
                    'write to output form
                    FORMOutput.WarningLevel = 4

                    StrArr = New List(Of String)
                    StrArr.Add(ToSTR(JctObj(Jct).Number))
                    ' The imbalance is reported in the same preferred energy units as the totals,
                    ' next to the junction number.
                    StrArr.Add(ToSTR(Convert_From_Btu_p_s(EnergyUnits) * EnergyBalance) & " " & EnergyUnits.Trim)

                    MessageManager.addMessage(MessageMgr.messageTypeEnum.JctEnergyImbalance, StrArr, JctObj(Jct).Number, False)

                End If
            End If
        Next Jct

        'check if pipe input/output properties same even thought enthalpy has varied:
        For Jct = 1 To MaxJctIndex
            ' Only two-pipe junctions are compared. Pumps, heat exchangers, separators and
            ' branches with nonzero junction flow are left out.
            If JctObj(Jct).NumberOfPipes = 2 Then
                If JctObj(Jct).JctType <> JunctionTypeEnum.PUMP _
                And JctObj(Jct).JctType <> JunctionTypeEnum.HEAT_EXCH _
                And (JctObj(Jct).JctType <> JunctionTypeEnum.BRANCH Or JctObj(Jct).FlowJct = 0) _
                And JctObj(Jct).JctType <> JunctionTypeEnum.SEPARATOR_JCT Then
                    If CheckSameEnthalpyInOutPipes(Jct, False) = False Then
                        StrArr = New List(Of String)
                        StrArr.Add(ToSTR(JctObj(Jct).Number))
                        MessageManager.addMessage(MessageMgr.messageTypeEnum.JctInletOutletStagEnthalpyDiff, StrArr, JctObj(Jct).Number, False)
                    End If
                End If
            End If
        Next

    End Sub

End Module
