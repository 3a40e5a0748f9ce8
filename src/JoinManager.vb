' Classifies every junction of the model by whether it can be removed by merging its two pipes
' into one, and performs that merge on request. Construction first refreshes connections and pipe
' elevations, then builds a tree of Check nodes for each junction, runs it, and stores the
' resulting JoinType, join flag and semicolon-joined reasons as one JoinTable row. ExecuteJoin
' takes a row's Tag, records undo data, merges the downstream pipe's factors, length segments,
' losses and drawn points into the upstream pipe, then deletes the downstream pipe and the
' junction. All work goes through the shared JctObj and PipeObj arrays and the solver connection
' indexes, which are recomputed before classifying and again after each join.
Imports CodeBase.JoinPipes.JoinManager.Check.CheckType
Imports Northwoods.Go

Module JoinPipes
    ''' <summary>
    ''' Holds the classification rows in Data and carries out joins on the global model. Each new
    ''' instance reclassifies every junction from the model's current state.
    ''' </summary>
    Friend Class JoinManager
        ''' <summary>
        ''' Filled once by PopulateDataSet. ExecuteJoin looks rows up by Tag and reads their Type,
        ''' Join and Shown values, but does not change them.
        ''' </summary>
        Friend Data As JoinPipesDataSet

        ''' <summary>
        ''' Preparation must come before the data set is filled, because classification reads pipe
        ''' counts, pipe indexes and elevations that the preparation recomputes.
        ''' </summary>
        Friend Sub New()
            PrepareForChecks()
            PopulateDataSet()
        End Sub

        ''' <summary>
        ''' Connection indexes, auto-connection and the reset of pipe elevations to junctions run in
        ''' this order so each junction's pipe list and elevations are current before
        ''' ClassifyJunction reads them.
        ''' </summary>
        Private Sub PrepareForChecks()
            Call SetSolverObjConnectionIndexes(ComponentData.objtypesEnum.objtypeBoth, 0)
            Call AutoConnectAll(True, False)
            Call ResetPipeElevationsToJcts()
        End Sub

        ''' <summary>
        ''' Junction indexes are 1-based up to MaxJctIndex. Every index gets one row, including
        ''' junctions that cannot be joined, carrying the classification with the junction's number,
        ''' name and selection state.
        ''' </summary>
        Private Sub PopulateDataSet()
            Data = New JoinPipesDataSet
            For Index = 1 To MaxJctIndex
                Dim Join As Boolean
                Dim Type As JoinType
                Dim Details As String
                ' ClassifyJunction assigns all three ByRef locals on every call, so no value from
                ' the previous junction survives into the next row.
                ClassifyJunction(Index, Join, Type, Details)
                Data.JoinTable.AddJoinTableRow(Join, Index, JctObj(Index).Number, JctObj(Index).Name, Details, Type, JctObj(Index).Selected, True)
            Next
        End Sub

        ''' <summary>
        ''' Counts rows classified AutoJoinable or JoinableWithDataLoss, whatever each row's Join
        ''' and Shown values are.
        ''' </summary>
        Friend Function GetNumberCombinableJunctions() As Integer
            Dim count As Integer = 0
            For Each row In Data.JoinTable
                If row.Type = JoinType.AutoJoinable OrElse row.Type = JoinType.JoinableWithDataLoss Then count += 1
            Next
            Return count
        End Function

        ''' <summary>
        ''' ClassifyJunction uses Unset only as a starting value and ends every row as NotJoinable,
        ''' JoinableWithDataLoss or AutoJoinable.
        ''' </summary>
        Friend Enum JoinType
            Unset
            AutoJoinable
            JoinableWithDataLoss
            NotJoinable
            ' Names the code uses for which no stored value is known: numbered after the last
            ' member, so they match no value stored or compared elsewhere.
            Joinable = 4
        End Enum

        ''' <summary>
        ''' Merges the downstream pipe of the tagged junction into its upstream pipe, then deletes
        ''' the downstream pipe and the junction. Undo is recorded twice under the join action set:
        ''' a workspace delete of the three original objects before any change, and a workspace add
        ''' of the surviving pipe afterwards.
        ''' </summary>
        Friend Sub ExecuteJoin(JctTag As Integer)
            Dim row As JoinPipesDataSet.JoinTableRow = Nothing
            For Each r In Data.JoinTable
                If r.Tag = JctTag Then
                    row = r
                    Exit For
                End If
            Next
            ' JoinableWithDataLoss rows are accepted here as well as AutoJoinable ones. Acceptance
            ' depends on the row's Join flag and on it being shown; any other state asserts and
            ' then throws.
            If row Is Nothing OrElse row.Type = JoinType.NotJoinable OrElse row.Type = JoinType.Unset OrElse Not row.Join OrElse row.Shown = False Then
                Debug.Assert(False)
                Throw New Exception
            End If
            ' Pipe1 is the upstream pipe and Pipe2 the downstream one, the same assignment
            ' RunCheck uses, so the checks describe exactly the pair merged here. Pipe1 survives
            ' the join.
            Dim Jct As JunctionCommon = JctObj(JctIndexFromTag(row.Tag))
            Dim p1 As Pipe_Cls = PipeObj(Jct.GetUpstreamPipeIndex(False))
            Dim p2 As Pipe_Cls = PipeObj(Jct.GetDownstreamPipeIndex)
            Dim UndoIndex As Integer

            'prepare base PipeCls data for copying for undo
            Call SetSolverObjConnectionIndexes(ComponentData.objtypesEnum.objtypeBoth, 0)
            Call ResetPipeElevationsToJcts()

            ' Right before BuildClipString the selection is reduced to just the junction and its
            ' two pipes, and the clip string is then recorded as the undo delete action.
            SelectedObjs.ClearAllSelections()
            SelectedObjs.AddSelectedJct(Jct.JctIndex)
            SelectedObjs.AddSelectedPipe(p1.PipeIndex)
            SelectedObjs.AddSelectedPipe(p2.PipeIndex)
            Dim ClipString As String, NumCopied As Integer
            Call BuildClipString(ClipString, NumCopied)
            UndoRedoManager.AddAction_WorkspaceDelete(ClipString, UndoRedoMgr.ActionSetTypeEnum.actionSetJoinPipesJcts, False)

            'do the join

            'average the input diameter design factors by length and set into pipe 1
            If Not p1.DesignFactor(diaChangeEnum.diaInput) = p2.DesignFactor(diaChangeEnum.diaInput) Then
                ' Length-weighted average, e.g. factors 1.0 over 100 ft and 1.2 over 300 ft give
                ' (100 + 360) / 400 = 1.15.
                p1.DesignFactor(diaChangeEnum.diaInput) = (p1.DesignFactor(diaChangeEnum.diaInput) * p1.LengthTotalFeet _
                                                         + p2.DesignFactor(diaChangeEnum.diaInput) * p2.LengthTotalFeet) _
                                                         / (p1.LengthTotalFeet + p2.LengthTotalFeet)
            End If

            'average the loss factors and save in pipe 1
            If Not p1.DesignFactorLosses = p2.DesignFactorLosses Then
                ' Weighted by each pipe's added loss K instead of length, e.g. K 2 at 1.0 and K 6
                ' at 1.5 give (2 + 9) / 8 = 1.375. When both K values are zero the weights sum to
                ' zero, so the division is skipped and p1 keeps its own factor.
                If p1.AddLossK(False) > 0 Or p2.AddLossK(False) > 0 Then
                    p1.DesignFactorLosses = (p1.DesignFactorLosses * p1.AddLossK(False) + p2.DesignFactorLosses * p2.AddLossK(False)) / (p1.AddLossK(False) + p2.AddLossK(False))
                End If
            End If

            'compare the slopes of pipe 1 and pipe 2
            Dim p1Slope As Single = (p1.LengthSegmentEndElevFeet(1) - p1.BeginElevFeet) / p1.LengthTotalFeet
            ' Rise of each pipe's first length segment over the pipe's whole length. For example,
            ' a pipe beginning at 100 ft whose first segment ends at 90 ft, with 200 ft total
            ' length, gives -0.05.
            Dim p2Slope As Single = (p2.LengthSegmentEndElevFeet(1) - p2.BeginElevFeet) / p2.LengthTotalFeet
            ' AndAlso binds tighter than OrElse. The extend branch is taken when the slopes are
            ' near and both pipes have at most one segment, or whenever GetAppNumber returns 6 or
            ' 20, whatever the slopes.
            If NearRealNumbers(p1Slope, p2Slope, 0.99) AndAlso p1.NumLengthSegments <= 1 AndAlso p2.NumLengthSegments <= 1 OrElse GetAppNumber("") = 6 OrElse GetAppNumber("") = 20 Then
                'make single pipe by extending the first length segment
                p1.LengthSegmentLength(1) += p2.LengthSegmentLength(1) * GetConversionFactor(0, p2.LengthUnits, p1.LengthUnits)
                ' Every segment of p2 is folded into p1's first segment after unit conversion. For
                ' example, p1 at 100 plus p2 segments of 40 and 60 in the same units gives 200.
                For i = 2 To p2.NumLengthSegments
                    p1.LengthSegmentLength(1) += p2.LengthSegmentLength(i) * GetConversionFactor(0, p2.LengthUnits, p1.LengthUnits)
                Next
                ' The feet copy of the first segment is brought in line with the new length in
                ' p1's units before SetPipeLength is called.
                p1.LengthSegmentLengthFeet(1) = p1.LengthSegmentLength(1) * GetConversionFactor(0, p1.LengthUnits, "feet")
                p1.SetPipeLength()
            Else
                'make single pipe by appending the length segments of pipe 2
                For i = 1 To p2.NumLengthSegments
                    ' Each appended segment keeps its own length and end elevation, converted to
                    ' p1's units, so a change of slope at the old junction location is kept in the
                    ' merged pipe.
                    Dim Length As Single = p2.LengthSegmentLength(i) * GetConversionFactor(0, p2.LengthUnits, p1.LengthUnits)
                    Dim Elev As Single = p2.LengthSegmentEndElev(i) * GetConversionFactor(0, p2.ElevationUnits, p1.ElevationUnits)
                    p1.AddLengthSegment(Length, Elev)
                Next
            End If

            'sum up losses and add into p1
            p1.AddLossObj.ParseLossString(p2.AddLossObj.BuildLossString, True)
            ' PipeLossString is rebuilt right after p2's losses are parsed in, so the string
            ' reflects the merged loss list.
            p1.PipeLossString = p1.mvarAddLossObj.BuildLossString

            'copy special condition over
            If p2.SpecialCondition = SpecialConditionEnum.GSA Then p1.SpecialCondition = SpecialConditionEnum.GSA

            'Add the total loss
            Dim KTotal As Single = GetJunctionEquivalentK(Jct, p1, p2) / p1.DesignFactorLosses
            ' Uses the losses design factor averaged above, so this step must follow that
            ' averaging. Only a positive K is added, in the special loss category.
            If KTotal > 0 Then
                p1.AddNewLossToPipe(800, 1, FittingLossItem.addlossCatEnum.addlossCatSpecial, KTotal, -1)
            End If

            'Add the handbook loss if the junction is defined from the handbook
            Dim handbookID = GetHandBookID(Jct)
            ' GetHandBookID returns -1 unless the junction is a handbook valve with a positive ID.
            ' That value is passed on here unchanged, with a zero K.
            p1.AddNewLossToPipe(handbookID, 1, FittingLossItem.addlossCatEnum.addlossCatValve, 0, -1)

            'make a list of all points from pipes 1 and 2
            Dim p1PointsList As New List(Of PointF)
            ' Builds the merged route from all of p1's stroke points, then p2's points from its
            ' second one on, so p2's first point, at its upstream end, is not added.
            For j As Integer = 0 To CType(p1.GoPipe.RealLink, GoStroke).PointsCount - 1
                p1PointsList.Add(CType(p1.GoPipe.RealLink, GoStroke).GetPoint(j))
            Next
            For j As Integer = 1 To CType(p2.GoPipe.RealLink, GoStroke).PointsCount - 1
                p1PointsList.Add(CType(p2.GoPipe.RealLink, GoStroke).GetPoint(j))
            Next
            'copy points to pipe 1 line and clean up
            CType(p1.GoPipe.RealLink, GoStroke).SetPoints(p1PointsList.ToArray)
            p1.GoPipe.RemoveExtraVerticies_New()

            p1.UpdateLabel(True)

            'remove the junction and one pipe
            SwitchAndDelPipe(p2.PipeIndex, UndoIndex, True)
            SwitchAndDelJct(Jct.JctIndex, UndoIndex, False, True)

            UndoRedoManager.AddAction_WorkspaceAdd(UndoRedoMgr.actionObjTypeEnum.actionObjTypePipe, p1.Number, UndoRedoMgr.ActionSetTypeEnum.actionSetJoinPipesJcts)

            ' After the deletions, connections are recomputed, p1 is fetched again through PipeObj
            ' by its PipeIndex to attach its remaining junctions, and pipe elevations are reset to
            ' those junctions.
            Call SetSolverObjConnectionIndexes(ComponentData.objtypesEnum.objtypeBoth, 0)
            PipeObj(p1.PipeIndex).SetConnectedJcts(True, False, False)
            Call ResetPipeElevationsToJcts()

        End Sub

        ''' <summary>
        ''' Returns one loss coefficient for the junction, chosen by junction type and loss model
        ''' and then scaled by the junction's DesignFactor. Types that have no case here contribute
        ''' 0. For example, an elbow with K 0.3 and design factor 1.1 gives 0.33.
        ''' </summary>
        Private Function GetJunctionEquivalentK(Junction As JunctionCommon, Pipe1 As Pipe_Cls, Pipe2 As Pipe_Cls) As Single

            Dim K As Single
            Select Case Junction.JctType
                Case JunctionTypeEnum.BRANCH
                    ' For a branch, the outlet coefficient at the first position is added to the
                    ' inlet coefficient at the second.
                    K = Junction.JBranch.K_Out(1) + Junction.JBranch.K_In(2)
                Case JunctionTypeEnum.VALVE
                    If Junction.JValve.ValveSource = valveSourceEnum.valveSourceHandbook Then
                        ' Handbook valves contribute zero here. ExecuteJoin adds their loss
                        ' separately by handbook ID.
                        K = 0
                    ElseIf Junction.JValve.LossType = lossModelEnum.lossModelCvPolynomial Then

                    ElseIf Junction.JValve.LossType = lossModelEnum.lossModelCvArrowX Then

                    ElseIf Junction.JValve.LossType = lossModelEnum.lossModelKConstant Then
                        K = Junction.JValve.LossValue(diaChangeEnum.diaInput)
                    Else
                        K = 0
                    End If
                Case JunctionTypeEnum.AREA_CHANGE
                    K = Junction.JAreaChange.LossValue(diaChangeEnum.diaInput)
                Case JunctionTypeEnum.ELBOW
                    K = Junction.JElbow.LossValue(diaChangeEnum.diaInput)
                Case JunctionTypeEnum.ORIFICE
                    If Junction.JOrifice.LossType = lossModelEnum.lossModelCdA OrElse Junction.JOrifice.LossType = lossModelEnum.lossModelHL_Equation Then
                        ' Initial steady solver data is set up before FlowAreaSolver is read. The
                        ' ratio is orifice area over pipe 1's reduced area, e.g. 0.05 / 0.2 =
                        ' 0.25. When the orifice has no flow area units, the ratio is 1.
                        Call Junction.JOrifice.SetupInitialSolverData(GlobalDeclarations.analysisTypeEnum.analysisTypeSteady)
                        Dim AreaRatio As Single = If(CommonStrings.UnitsExist(Junction.JOrifice.FlowAreaUnits), Junction.JOrifice.FlowAreaSolver _
                                                        / Pipe1.Area(diaChangeEnum.diaSolverReduced), 1)
                        K = K_Orifice_From_Cd(Junction.JOrifice.LossValue(diaChangeEnum.diaInput), AreaRatio)
                    Else
                        K = Junction.JOrifice.LossValue(diaChangeEnum.diaInput)
                    End If
                Case JunctionTypeEnum.VENTURI
                    If Junction.JVenturi.LossType = lossModelEnum.lossModelCdA Then
                        ' The venturi flow area is converted with Convert_To_Feet_Squared before
                        ' being divided by pipe 1's reduced area, and the ratio then feeds the
                        ' same discharge-coefficient conversion the orifice uses.
                        Dim AreaRatio As Single = Convert_To_Feet_Squared(Junction.JVenturi.FlowAreaUnits) * Junction.JVenturi.FlowArea _
                                                    / Pipe1.Area(diaChangeEnum.diaSolverReduced)
                        K = K_Orifice_From_Cd(Junction.JVenturi.LossValue(diaChangeEnum.diaInput), AreaRatio)
                    Else
                        K = Junction.JVenturi.LossValue(diaChangeEnum.diaInput)
                    End If
                Case JunctionTypeEnum.SCREEN_LOSS
                    K = Junction.JScreen.LossValue(diaChangeEnum.diaInput)
                Case JunctionTypeEnum.GENCOMP
                    K = Junction.JGenComp.LossValue(diaChangeEnum.diaInput)
                Case Else
                    K = 0
            End Select
            K *= Junction.DesignFactor
            Return K

        End Function

        ''' <summary>
        ''' Returns the valve's AddLossID only for a handbook valve whose ID is positive. Every
        ''' other junction, including other valves, gets -1.
        ''' </summary>
        Friend Function GetHandBookID(Junction As JunctionCommon) As Integer
            If Junction.JctType = JunctionTypeEnum.VALVE AndAlso Junction.JValve.ValveSource = valveSourceEnum.valveSourceHandbook _
                                AndAlso Junction.JValve.AddLossID > 0 Then
                Return Junction.JValve.AddLossID
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Builds a fresh check tree for one junction, runs it from the root, and reduces it to
        ''' three outputs. Blocking failures give NotJoinable; otherwise failures under NotAutoCheck
        ''' give JoinableWithDataLoss; otherwise the result is AutoJoinable with Join set to True.
        ''' Details joins the failure messages of the deciding branch.
        ''' </summary>
        Private Sub ClassifyJunction(Index As Integer, ByRef Join As Boolean, ByRef Type As JoinType, ByRef Details As String)

            'set up checks
            Dim AllChecks As New Check(Index)
            Dim BlockingChecks As New Check(AllChecks)
            Dim DefinedChecks As New Check(BlockingChecks, JunctionIsAllowedType)
            ' Every check below this node reads Pipe1 or Pipe2, which RunCheck assigns only when
            ' there are exactly two pipes. A failure here stops all its descendants, so none of
            ' them run against missing pipes.
            Dim SameElevationsAndFlowsInCheck As New Check(DefinedChecks, JunctionHasExactlyTwoPipesConnected)
            Dim SameElevationsChecks As New Check(SameElevationsAndFlowsInCheck, JunctionElevationsAreSame)
            Dim SameFlowsInChecks As New Check(SameElevationsAndFlowsInCheck, PipesHaveSameReferenceDirection)
            ' Hangs only under SameFlowsInChecks. Differing elevations therefore do not stop the
            ' pipe comparisons, while pipes with the same reference direction do.
            Dim AllSubChecks As New Check(SameFlowsInChecks, JunctionAndPipesAreDefined)
            Dim PipeNotZeroLengthConnectorCheck As New Check(AllSubChecks, PipesAreNotZeroLengthConnectors)
            Dim PipeIDCheck As New Check(AllSubChecks, PipeInnerDiametersAreEquivalent)
            Dim PipeMSTCheck As New Check(AllSubChecks, PipeMSTsAreEquivalent)
            Dim PipeFMCheck As New Check(AllSubChecks, PipeFrictionModelsAreEquivalent)
            Dim PipeWavespeedCheck As New Check(AllSubChecks, PipeWavespeedsAreEquivalent)
            Dim JunctionLossModelNotPolyCheck As New Check(AllSubChecks, JunctionLossModelIsNotPolynomial)
            Dim BranchNoBoundaryFlowCheck As New Check(AllSubChecks, BranchBoundaryFlowNotUsed)
            Dim BendNoFlowDependentLossCheck As New Check(AllSubChecks, BendLossFactorIsNotFlowDependent)
            Dim JctNoTransientCheck As New Check(AllSubChecks, JunctionHasNoActiveTransient)
            Dim AllowedTypeCheck As New Check(AllSubChecks, ValveLossIsNotXTCompressible)
            ' Failures under this organizer never block a join; they only lower the result to
            ' JoinableWithDataLoss. These checks sit under no two-pipe check, so the one that
            ' reads pipes tests the pipe count itself.
            Dim NotAutoCheck As New Check(AllChecks)
            ' Works together with JctNoTransientCheck. Transient data that varies blocks the join
            ' unless TransientSpecialCondition is 1, and in that case this check still fails, so
            ' the junction becomes joinable with data loss.
            Dim GetsLostCheck As New Check(NotAutoCheck, JunctionHasNoTransientData)
            Dim JctClosedCheck As New Check(NotAutoCheck, JunctionIsNotClosed)
            Dim BranchLossesCheck As New Check(NotAutoCheck, BranchHasLosses)
            Dim LinearArrowXStreamElevationCheck As New Check(NotAutoCheck, ElevationProfileIsLinearArrowxStream)

            'run the checks
            AllChecks.RunAll()

            Dim ReturnType As JoinType = JoinType.Unset
            Dim ReturnJoin As Boolean = False
            Dim PrimaryMessages As New List(Of String)
            Dim ReturnDetails As String = ""

            ' A failure anywhere under BlockingChecks wins over any NotAutoCheck result. Only when
            ' both branches pass is Join set to True.
            If Not BlockingChecks.AllCheckResults = Check.Result.Pass Then
                ReturnType = JoinType.NotJoinable
                PrimaryMessages = BlockingChecks.AllMessages
            Else
                If Not NotAutoCheck.AllCheckResults = Check.Result.Pass Then
                    ReturnType = JoinType.JoinableWithDataLoss
                    PrimaryMessages = NotAutoCheck.AllMessages
                Else
                    ReturnType = JoinType.AutoJoinable
                    ReturnJoin = True
                End If
            End If

            ' Messages are separated by "; " with none after the last. For example, a diameter
            ' failure followed by a friction failure gives "Pipes must have same diameter.; Pipes
            ' must have the same friction model." An AutoJoinable junction gets an empty string.
            For i = 0 To PrimaryMessages.Count - 1
                ReturnDetails &= PrimaryMessages(i)
                If Not i = PrimaryMessages.Count - 1 Then ReturnDetails &= "; "
            Next

            Join = ReturnJoin
            Type = ReturnType
            Details = ReturnDetails

        End Sub

        ''' <summary>
        ''' One node of a check tree. A node with a CheckType tests one condition; a node without
        ''' one only groups its children. Running a node runs its children only if it did not fail,
        ''' and failure results and messages flow upward to every parent.
        ''' </summary>
        Friend Class Check
            Friend CheckMessage As String
            Friend AllMessages As List(Of String)
            Friend IsOrganizerNode As Boolean
            Friend ParentNodes As List(Of Check)
            Friend ChildNodes As List(Of Check)
            ''' <summary>
            ''' Nothing for organizer nodes. RunCheck relies on this to skip the Select.
            ''' </summary>
            Friend LocalCheck As CheckType?
            Friend CheckResult As Result
            ''' <summary>
            ''' Pass or Fail for this node together with every descendant that ran. Set to Pass at
            ''' the start of RunAll and lowered to Fail by children as they finish.
            ''' </summary>
            Friend AllCheckResults As Result
            Friend JctIndex As Integer
            ''' <summary>
            ''' Root constructor. It is the only one that takes a junction index and has no parents;
            ''' every other node copies JctIndex from its first parent.
            ''' </summary>
            Friend Sub New(JctIndex As Integer)
                Me.New(CType(Nothing, List(Of Check)), Nothing)
                Me.JctIndex = JctIndex
            End Sub
            Friend Sub New(ParentNode As Check)
                Me.New(New List(Of Check) From {ParentNode})
            End Sub
            Friend Sub New(ParentNodes As List(Of Check))
                Me.New(ParentNodes, Nothing)
            End Sub
            Friend Sub New(ParentNode As Check, Check As CheckType?)
                Me.New(New List(Of Check) From {ParentNode}, Check)
            End Sub
            ''' <summary>
            ''' Adds itself to each parent's child list in creation order, which sets both the order
            ''' children run in and the order of messages in Details.
            ''' </summary>
            Friend Sub New(ParentNodes As List(Of Check), Check As CheckType?)
                Me.ParentNodes = ParentNodes
                ChildNodes = New List(Of Check)
                If ParentNodes IsNot Nothing Then
                    For Each node In ParentNodes
                        node.ChildNodes.Add(Me)
                    Next
                    JctIndex = ParentNodes(0).JctIndex
                End If
                LocalCheck = Check
                IsOrganizerNode = Not Check.HasValue
                CheckResult = Result.Unchecked
                AllMessages = New List(Of String)
            End Sub
            ''' <summary>
            ''' Sets Pass before running anything, because children mark this node's AllCheckResults
            ''' as Fail while they run. A failing node adds its own message and skips its children.
            ''' A child shared by two parents would run once for each parent.
            ''' </summary>
            Friend Sub RunAll()
                AllCheckResults = Result.Pass
                RunCheck()
                If CheckResult = Result.Fail Then
                    AllCheckResults = Result.Fail
                    AllMessages.Add(CheckMessage)
                Else
                    For Each child In ChildNodes
                        child.RunAll()
                    Next
                End If
                If ParentNodes IsNot Nothing Then
                    For Each parent In ParentNodes
                        ' Passes this node's collected messages and its Fail state to every
                        ' parent. Passing nodes add nothing, so each ancestor ends up with all
                        ' failure messages beneath it.
                        If CheckResult = Result.Fail Or AllCheckResults = Result.Fail Then
                            parent.AllMessages.AddRange(AllMessages)
                            parent.AllCheckResults = Result.Fail
                        End If
                    Next
                End If
            End Sub
            Friend Sub RunCheck()
                ' Pipe1 and Pipe2 stay Nothing unless the junction has exactly two pipes. The tree
                ' layout keeps the checks that read them from running in that case.
                Dim Junction As JunctionCommon = JctObj(JctIndex)
                Dim Pipe1 As Pipe_Cls, Pipe2 As Pipe_Cls
                If Junction.NumberOfPipes = 2 Then
                    Pipe1 = PipeObj(Junction.GetUpstreamPipeIndex(False))
                    Pipe2 = PipeObj(Junction.GetDownstreamPipeIndex)
                End If
                ' Organizers report Unchecked rather than Pass. RunAll only tests for Fail, so
                ' their children still run.
                If IsOrganizerNode Then
                    Me.CheckResult = Result.Unchecked
                Else
                    Select Case LocalCheck
                        Case JunctionAndPipesAreDefined
                            If Junction.Defined AndAlso Pipe1.Defined AndAlso Pipe2.Defined Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Junction and/or Pipes are not defined."
                            End If
                        Case JunctionHasExactlyTwoPipesConnected
                            If Junction.NumberOfPipes = 2 Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Junction needs exactly two pipes."
                            End If
                        Case JunctionElevationsAreSame
                            ' A branch passes when its two elevation deltas are near each other.
                            ' Any other type passes only when no second elevation is used.
                            If Junction.JctType = JunctionTypeEnum.BRANCH AndAlso NearRealNumbers(Junction.JBranch.ElevationDelta(1), Junction.JBranch.ElevationDelta(2), 0.99999) _
                                    OrElse Not Junction.JctType = JunctionTypeEnum.BRANCH AndAlso Not Junction.SecondElevationUsed Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Junction cannot have different inlet/outlet elevations."
                            End If
                        Case PipesHaveSameReferenceDirection
                            ' Signed pipe indexes carry direction. For example, +3 and -5 have
                            ' different signs and pass, while +3 and +5 fail.
                            If Not Math.Sign(Junction.PipeIndexSigned(1)) = Math.Sign(Junction.PipeIndexSigned(2)) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Both pipes cannot flow into or out of the junction."
                            End If
                        Case PipesAreNotZeroLengthConnectors
                            If Not Pipe1.isJctConnector AndAlso Not Pipe2.isJctConnector Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Zero Length Connectors cannot be combined."
                            End If
                        Case PipeInnerDiametersAreEquivalent
                            ' Compares the reduced solver diameters in feet, so two pipes whose
                            ' inputs are in different units can still pass.
                            If NearRealNumbers(Pipe1.IDFeet(diaChangeEnum.diaSolverReduced), Pipe2.IDFeet(diaChangeEnum.diaSolverReduced), 0.99999) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Pipes must have same diameter."
                            End If
                        Case PipeMSTsAreEquivalent
                            If Pipe1.MST = Pipe2.MST Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Pipes must have the same Material, Size, and Type."
                            End If
                        Case PipeFrictionModelsAreEquivalent
                            If Pipe1.RoughnessType = Pipe2.RoughnessType AndAlso Pipe1.RoughnessUnits = Pipe2.RoughnessUnits _
                                   AndAlso NearRealNumbers(Pipe1.Roughness, Pipe2.Roughness, 0.99999) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Pipes must have the same friction model."
                            End If
                        Case PipeWavespeedsAreEquivalent
                            ' Wavespeed is compared only when GetAppNumber returns 9. Every other
                            ' value passes without comparing.
                            If GetAppNumber("") = 9 Then
                                If Pipe1.WavespeedUnits = Pipe2.WavespeedUnits AndAlso NearRealNumbers(Pipe1.Wavespeed, Pipe2.Wavespeed, 0.99999) Then
                                    Me.CheckResult = Result.Pass
                                Else
                                    Me.CheckResult = Result.Fail
                                    Me.CheckMessage = "Pipes must have same wavespeed."
                                End If
                            Else
                                Me.CheckResult = Result.Pass
                            End If
                        Case JunctionIsAllowedType
                            ' The eight listed junction types are the same eight handled by name
                            ' in GetJunctionEquivalentK. Any other type fails here and blocks the
                            ' whole tree below.
                            If {GlobalDeclarations.JunctionTypeEnum.BRANCH, GlobalDeclarations.JunctionTypeEnum.AREA_CHANGE, GlobalDeclarations.JunctionTypeEnum.ELBOW,
                                GlobalDeclarations.JunctionTypeEnum.ORIFICE, GlobalDeclarations.JunctionTypeEnum.VENTURI, GlobalDeclarations.JunctionTypeEnum.SCREEN_LOSS,
                                GlobalDeclarations.JunctionTypeEnum.GENCOMP, GlobalDeclarations.JunctionTypeEnum.VALVE}.Contains(CType(Junction.JctType, GlobalDeclarations.JunctionTypeEnum)) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Junction type is not allowed to be joined."
                            End If
                        Case JunctionLossModelIsNotPolynomial
                            Select Case Junction.JctType
                                ' Only these five types are tested for polynomial loss models.
                                ' Every other type passes.
                                Case JunctionTypeEnum.VALVE, JunctionTypeEnum.ORIFICE, JunctionTypeEnum.VENTURI, JunctionTypeEnum.SCREEN_LOSS, JunctionTypeEnum.GENCOMP
                                    If Not Junction.SpecificJunctionType.LossType = lossModelEnum.lossModelCvPolynomial _
                                            AndAlso Not Junction.SpecificJunctionType.LossType = lossModelEnum.lossModelPolynomial Then
                                        Me.CheckResult = Result.Pass
                                    Else
                                        Me.CheckResult = Result.Fail
                                        Me.CheckMessage = "Junction cannot have a polynomial type loss model."
                                    End If
                                Case Else
                                    Me.CheckResult = Result.Pass
                            End Select
                        Case ValveLossIsNotXTCompressible
                            ' Applied only when GetAppNumber returns 6 or 20, and then only valves
                            ' using the CvPolynomial or CvArrowX loss model fail.
                            If GetAppNumber("") = 6 OrElse GetAppNumber("") = 20 Then
                                If Not Junction.JctType = JunctionTypeEnum.VALVE OrElse (Not Junction.JValve.LossType = lossModelEnum.lossModelCvPolynomial _
                                             AndAlso Not Junction.JValve.LossType = lossModelEnum.lossModelCvArrowX) Then
                                    Me.CheckResult = Result.Pass
                                Else
                                    Me.CheckResult = Result.Fail
                                    Me.CheckMessage = "Valves defined with XT cannot be combined."
                                End If
                            Else
                                Me.CheckResult = Result.Pass
                            End If
                        Case BranchBoundaryFlowNotUsed
                            ' Passes for non-branches, for branches without boundary flow units,
                            ' and for a boundary flow of exactly 0.
                            If Not Junction.JctType = JunctionTypeEnum.BRANCH OrElse Not CommonStrings.UnitsExist(Junction.JBranch.BoundaryFlowUnits) _
                                                OrElse Junction.JBranch.BoundaryFlow = 0 Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Branch cannot have a boundary flow."
                            End If
                        Case BendLossFactorIsNotFlowDependent
                            ' Fails only for a sharp mitered elbow with R_D from 0.5 up to but not
                            ' including 1. Every other elbow and every other junction type passes.
                            If Not Junction.JctType = JunctionTypeEnum.ELBOW OrElse Not (Junction.JElbow.ElbowType = elbowTypeEnum.elbowMitered_Sharp _
                                            AndAlso Junction.JElbow.R_D < 1 AndAlso Junction.JElbow.R_D >= 0.5) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Bend cannot have a loss factor that depends on the flow solution."
                            End If
                        Case JunctionHasNoActiveTransient
                            If GetAppNumber("") = 9 OrElse GetAppNumber("") = 20 OrElse XTSEnabled Then
                                If Junction.JctSupportsTransientData Then
                                    ' Applies only when GetAppNumber returns 9 or 20, or
                                    ' XTSEnabled is set, and the junction supports transient data.
                                    ' Passes when neither of the two transient tables varies, or
                                    ' when one varies but TransientSpecialCondition is 1.
                                    If Not CBool(Junction.SpecificJunctionType.TransientData(0).YDataVaries OrElse Junction.SpecificJunctionType.TransientData(1).YDataVaries) _
                                                                        OrElse (CBool(Junction.SpecificJunctionType.TransientData(0).YDataVaries _
                                                                        OrElse Junction.SpecificJunctionType.TransientData(1).YDataVaries) AndAlso Junction.TransientSpecialCondition = 1) Then
                                        Me.CheckResult = Result.Pass
                                    Else
                                        Me.CheckResult = Result.Fail
                                        Me.CheckMessage = "Junction cannot have an active transient."
                                    End If
                                Else
                                    Me.CheckResult = Result.Pass
                                End If
                            Else
                                Me.CheckResult = Result.Pass
                            End If
                        Case JunctionHasNoTransientData
                            If GetAppNumber("") = 9 OrElse GetAppNumber("") = 20 OrElse XTSEnabled Then
                                If Junction.JctSupportsTransientData Then
                                    ' Fails whenever either transient table varies. ExecuteJoin
                                    ' does not carry junction transient data over to the pipe.
                                    If Not (Junction.SpecificJunctionType.TransientData(0).YDataVaries OrElse Junction.SpecificJunctionType.TransientData(1).YDataVaries) Then
                                        Me.CheckResult = Result.Pass
                                    Else
                                        Me.CheckResult = Result.Fail
                                        Me.CheckMessage = "The inactive transient data will be cleared."
                                    End If
                                Else
                                    Me.CheckResult = Result.Pass
                                End If
                            Else
                                Me.CheckResult = Result.Pass
                            End If
                        Case JunctionIsNotClosed
                            ' GSA, Closed and PMP_Off all count as closed. ExecuteJoin copies only
                            ' the downstream pipe's GSA condition, never the junction's.
                            If Not Junction.SpecialCondition = SpecialConditionEnum.GSA AndAlso Not Junction.SpecialCondition = SpecialConditionEnum.Closed _
                                    AndAlso Not Junction.SpecialCondition = SpecialConditionEnum.PMP_Off Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Junction is closed. If joined, the new pipe will be open."
                            End If
                        Case BranchHasLosses
                            ' Non-branches pass. A branch passes only when
                            ' AllZeroLossCoefficients(True) reports all coefficients zero;
                            ' otherwise only the two coefficients GetJunctionEquivalentK adds are
                            ' kept.
                            If Not Junction.JctType = JunctionTypeEnum.BRANCH OrElse Junction.AllZeroLossCoefficients(True) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Only branch losses indicated by the pipe's reference directions will be combined."
                            End If
                        Case ElevationProfileIsLinearArrowxStream
                            ' Uses the same first-segment slope test as ExecuteJoin. It is skipped
                            ' when GetAppNumber returns 1 or 9, and guarded by the pipe count
                            ' because this check has no two-pipe parent.
                            If GetAppNumber("") = 1 OrElse GetAppNumber("") = 9 OrElse Not Junction.NumberOfPipes = 2 _
                                    OrElse NearRealNumbers((Pipe1.LengthSegmentEndElevFeet(1) - Pipe1.BeginElevFeet) / Pipe1.LengthTotalFeet, (Pipe2.LengthSegmentEndElevFeet(1) - Pipe2.BeginElevFeet) / Pipe2.LengthTotalFeet, 0.99) Then
                                Me.CheckResult = Result.Pass
                            Else
                                Me.CheckResult = Result.Fail
                                Me.CheckMessage = "Elevation profile changes slope across the junction."
                            End If
                        Case Else
                            ' Reached by any CheckType value that has no case above, so adding a
                            ' CheckType member also needs a case here.
                            Debug.Assert(False)
                            Throw New NotImplementedException
                    End Select
                End If
            End Sub
            ''' <summary>
            ''' Unchecked is the zero value, so a node that RunAll never reaches, such as one under
            ''' a failed check, keeps Unchecked.
            ''' </summary>
            Friend Enum Result
                Unchecked
                Pass
                Fail
            End Enum
            ''' <summary>
            ''' The Imports at the top of the file bring these members into scope, which is why
            ''' ClassifyJunction and RunCheck use them without qualification.
            ''' </summary>
            Friend Enum CheckType
                JunctionAndPipesAreDefined
                JunctionHasExactlyTwoPipesConnected
                JunctionElevationsAreSame
                PipesHaveSameReferenceDirection
                PipesAreNotZeroLengthConnectors
                PipeInnerDiametersAreEquivalent
                PipeMSTsAreEquivalent
                PipeFrictionModelsAreEquivalent
                PipeWavespeedsAreEquivalent
                JunctionIsAllowedType
                JunctionLossModelIsNotPolynomial
                ValveLossIsNotXTCompressible 'it may be OK to use a linearized model for the valve after the join, however this case would rarely arise
                BranchBoundaryFlowNotUsed
                BendLossFactorIsNotFlowDependent
                JunctionHasNoActiveTransient
                JunctionHasNoTransientData
                JunctionIsNotClosed
                BranchHasLosses
                ElevationProfileIsLinearArrowxStream
            End Enum
        End Class

    End Class

End Module
