' Keeps a pipe's junction links and tags consistent, edits its drawn link, and writes its results
' as comma-separated text. UpdateTagOnly, UpdateJctTag, ReverseFlow and ChangeJctsOnNumChange all
' change the pipe's UpstreamJctLabel/DownstreamJctLabel and index fields. They do so together with
' the matching JctObj entries, found through JctIndexFromTag, so the pipe and its junctions keep
' naming each other. ReverseFlow replaces the Go link with one whose points run backwards and
' reconnects the saved ports. ArchiveOutput and ArchiveOptimizationOutput build records in which
' an earlier count says how many fields follow. When EXE_Mode is set, several methods use On Error
' Resume Next, so a failing step is skipped and the method carries on.
Imports System.Text
Imports Northwoods.Go

Partial Friend Class Pipe_Cls
	
#Region "PublicMethods"
		
		''' <summary>
		''' Renumbers the pipe to vdata. It updates the tag register, the current scenario and the
		''' child scenarios first, then sets the graphics flag and refreshes the label, and only
		''' then stores vdata in mvarNumber.
		''' </summary>
		Friend Sub UpdateTagOnly(ByVal vdata As Integer)
		
			'Update Graphics
			'Update tag only after deleting items
			'When number changes, all lists must be updated
			
            If EXE_Mode Then On Error Resume Next

            ' The tag register changes first, keyed by the current scenario path and this pipe's
            ' PipeIndex.
            PipeTagRegister.ChangeTag(0, vdata, ScenarioMgr.CurrentPathName, PipeIndex, 0)

			'Update NWscenario - update all children
			ScenarioMgr.Scenario(ScenarioMgr.CurrentNumber).ChangeScenarioJctPipe(objtypesEnum.objtypePipe, 0, vdata, mvarName, 0)
			
            'Before tags are assigned, parents and children do not refer to members of each other
			'When tags are assigned, each comp in a scenario be a parent to all comps of the same
			'type with smaller index and would generally not need to update children.
			'However, when a tag is deleted, scenarios below are not updated. Under this situation,
			'the deleted object will be child of all other components -- until it is corrected
			'using this following method.
			ScenarioMgr.ChangeChildrenTags((2), ScenarioMgr.CurrentPathName, 0, vdata, mvarName, 0)
			
			' GraphicsChange is set before UpdateLabel, so the diagram is marked as changed
			' together with the label refresh.
			GraphicsChange = True
            UpdateLabel(True)
			
			mvarNumber = vdata
			
		End Sub
		
		''' <summary>
		''' VertexNum counts from 1 while the link's points count from 0, so the accepted range is 1
		''' to PointsCount. For example, VertexNum 3 removes point 2.
		''' </summary>
		Friend Sub RemoveVertex(ByRef VertexNum As Integer)
			
            ' Out-of-range numbers and links with only two points return with no change.
            If EXE_Mode Then On Error Resume Next

            If VertexNum <= 0 Or VertexNum > mGoPipe.RealLink.PointsCount Then Exit Sub

			' A two-point link holds only its two end points, so removing one would leave no pipe
			' to draw.
			If mGoPipe.RealLink.PointsCount = 2 Then
				'Don't allow removal of lone vertex on pipe
				Exit Sub
			End If
			
			mGoPipe.RealLink.RemovePoint(VertexNum - 1)
			' The coordinate arrays are resized to the new PointsCount while keeping their leading
			' entries. With 4 points reduced to 3, each array's upper bound becomes 3.
			ReDim Preserve mvarXactual(mGoPipe.RealLink.PointsCount)
			ReDim Preserve mvarYactual(mGoPipe.RealLink.PointsCount)
            ReDim Preserve mvarZactual(mGoPipe.RealLink.PointsCount)
		End Sub
		
		Friend Sub ReverseFlow()
			'Symbology for flow reversal :
			'1. Source and Destination ports are reversed (by remove and have) -- changed by code
			'2. Flow-rate is same but of opposite sign -- changed by code
			'3. UI shows flow-rate as positive magnitude -- changed by UI
            Dim i As Integer
            ' The label position, the ports and the Locked state are saved before mGoPipe is
            ' replaced, because the new link starts without them.
            Dim locX As Single = Me.LabelX
            Dim locY As Single = Me.LabelY
            Dim jHead As GoPort = mGoPipe.FromPort
            Dim jTail As GoPort = mGoPipe.ToPort

            If EXE_Mode Then On Error Resume Next

            Dim LabelLocked As Boolean
            LabelLocked = Locked

			FORMWorkspace.DiagramWS.Document.LinksLayer.Remove(mGoPipe)
			
			' i counts up while j counts down, so points P0, P1, P2 are stored as P2, P1, P0.
			Dim vertexArr(mGoPipe.RealLink.PointsCount - 1) As PointF
			i = 0
			For j As Integer = mGoPipe.RealLink.PointsCount - 1 To 0 Step -1
				vertexArr(j) = mGoPipe.RealLink.GetPoint(i)
				i += 1
			Next j
			' A new link object is made and pointed back at this pipe before the reversed points
			' are added to it.
			mGoPipe = New AFTView_Pipe("")
			mGoPipe.AFTPipe = Me
			
			For j As Integer = 0 To vertexArr.Length - 1
				mGoPipe.RealLink.AddPoint(vertexArr(j))
			Next j
			
			' The saved label position is restored after the new link exists, so the label keeps
			' its place on the diagram.
			Me.LabelX = locX
			Me.LabelY = locY
			
			' The new link is added to the document, moved within the links layer and selected
			' before the ports are reattached.
			FORMWorkspace.DiagramWS.Document.Add(mGoPipe)
			
			FORMWorkspace.DiagramWS.Document.LinksLayer.MoveBefore(Nothing, mGoPipe)
			
			FORMWorkspace.DiagramWS.Selection.Add(mGoPipe)
			
			' The lock state is restored only after the link is back in the document.
			Locked = LabelLocked
			
			' The old FromPort is attached as a source link and the old ToPort as a destination
			' link, so each port stays on the same end of the reversed points. A port that was
			' Nothing is left unconnected.
			If jHead Is Nothing Then
			Else
				jHead.AddSourceLink(mGoPipe)
			End If
			
			If jTail Is Nothing Then
			Else
				jTail.AddDestinationLink(mGoPipe)
			End If

            ' Each attached junction is told through ReversePipeTag that this pipe number now runs
            ' the other way.
            Dim JctIndex As Integer
            If UpstreamJctLabel > 0 Then
                JctIndex = JctIndexFromTag(UpstreamJctLabel)
                JctObj(JctIndex).ReversePipeTag(mvarNumber)
            End If
            If DownstreamJctLabel > 0 Then
                JctIndex = JctIndexFromTag(DownstreamJctLabel)
                JctObj(JctIndex).ReversePipeTag(mvarNumber)
            End If

			' Swapping both the labels and the indices keeps upstream/downstream consistent with
			' the reversed link.
			SwapIntegers(UpstreamJctLabel, DownstreamJctLabel)
			SwapIntegers(UpstreamJctIndex, DownstreamJctIndex)
            'Need to reverse sign of flow-rate if units defined
            If CommonStrings.UnitsExist(InitialFlowUnits) Then InitialFlow = -InitialFlow
            UpdateLabel(True)
		End Sub
		
		''' <summary>
		''' Attaches junction JctTag to one end of the pipe, chosen by the sign of SgnPipeTag. The
		''' result is 0 by default, or the value from RemovePipe when an old junction is detached.
		''' It is -1 whenever PipeClosedBy is non-empty, which overrides both.
		''' </summary>
		Friend Function UpdateJctTag(ByRef SgnPipeTag As Integer, ByRef JctTag As Integer, ByRef JctIndex As Integer, ByRef OnlyUpdateTag As Boolean, Optional ByVal FromLoad As Boolean = False) As Integer
			'Explanation of sign_PipeTag
			'Sign_PipeTag<0 -> Jct is upstream -> Downstreamjct tag is assigned
			'Sign_PipeTag>0 -> Jct is downstream -> Upstreamjct tag is assigned
			
			Dim ExistingTag As Integer
			Dim ExistingJctIndex As Integer
			Dim JctIndexOriginal As Integer
			
			UpdateJctTag = 0
			' A zero JctIndex with a positive tag means the caller didn't know the index, so it is
			' looked up. Otherwise the given index is used as it stands.
			If JctIndex = 0 And JctTag > 0 Then
				ExistingJctIndex = JctIndexFromTag(JctTag)
			Else
				ExistingJctIndex = JctIndex
			End If
			
            ' A positive sign selects the downstream end. Zero or negative selects the upstream
            ' end.
            If SgnPipeTag > 0 Then
                ExistingTag = DownstreamJctLabel
            Else
                ExistingTag = UpstreamJctLabel
            End If
			
			'Remove original from service
            If ExistingTag <> JctTag And ExistingTag > 0 And JctTag > 0 And Not OnlyUpdateTag Then
                ' The old junction is detached only when both tags are positive and differ, and
                ' when OnlyUpdateTag is False.
                JctIndexOriginal = JctIndexFromTag(ExistingTag)
                If JctIndexOriginal > 0 Then
                    ' RemovePipe is skipped when both ends carry the same label, because the
                    ' junction still holds the pipe at its other end.
                    If UpstreamJctLabel <> DownstreamJctLabel Then UpdateJctTag = JctObj(JctIndexOriginal).RemovePipe(mvarNumber, FromLoad, False)
                End If
            End If

			'Assign new one
			If ExistingTag <> JctTag Then
                ' Any differing tag is stored, including 0. For example, JctTag 0 with SgnPipeTag
                ' 1 clears DownstreamJctLabel and sets DownstreamJctIndex to the passed JctIndex.
                If SgnPipeTag > 0 Then
                    'Jct is at downstream end
                    DownstreamJctLabel = JctTag
                    DownstreamJctIndex = ExistingJctIndex
                Else
                    'Jct is at upstream end
                    UpstreamJctLabel = JctTag
                    UpstreamJctIndex = ExistingJctIndex
                End If
			End If
			
            ' Added return parameter to track invalid manifold toggling
            IsPipeDefined(True, FromLoad)

            ' If pipe has a throttle design requirement
            '     and we've disconnected two pipes manually without going through the throttle update, 
            '     disconnect the throttle design requirement can causes crash downstream
            '     so, return a flag indicating that a manifold has been disconnected 
            If PipeClosedBy <> "" Then
                ' This overwrites any RemovePipe result.
                UpdateJctTag = -1
            End If
		End Function
		
		''' <summary>
		''' Replaces OldTag with NewTag as a pipe reference in three places. These are the two end
		''' junctions, the transient events of every junction when XTSEnabled is set, and the
		''' relief-valve remote sensing links.
		''' </summary>
		Friend Sub ChangeJctsOnNumChange(ByRef OldTag As Integer, ByRef NewTag As Integer)
			
            If UpstreamJctLabel > 0 Then
                Dim Index As Integer = JctIndexFromTag(UpstreamJctLabel)
                ' A tag that JctIndexFromTag doesn't resolve to a positive index is skipped.
                If Index > 0 Then JctObj(Index).ChangePipeTag(OldTag, NewTag)
            End If

            If DownstreamJctLabel > 0 Then
                Dim Index As Integer = JctIndexFromTag(DownstreamJctLabel)
                If Index > 0 Then JctObj(Index).ChangePipeTag(OldTag, NewTag)
            End If

            If XTSEnabled Then
                Dim tJct As Object
                ' Every junction is scanned, not only the two attached ones, because an event on
                ' any junction may name this pipe.
                For i As Integer = 1 To MaxJctIndex
                    tJct = JctObj(i).SpecificJunctionType
                    If tJct.JctHasEvents Then
                        If tJct.AbsoluteTime >= TransientTypeEnum.TransientTypeSingleEvent Then
                            For ii As Integer = 0 To 1
                                Dim paramType As Integer
                                With tJct
                                    ' Only event parameters whose type is -1 or below have their
                                    ' first and second objects rewritten, in both event slots 0
                                    ' and 1.
                                    paramType = EventParameterType(.EventParameter(ii))
                                    If paramType <= -1 And OldTag > 0 Then
                                        If .EventFirstObject(ii) = OldTag Then
                                            .EventFirstObject(ii) = NewTag
                                        End If
                                        If .EventSecondObject(ii) = OldTag Then
                                            .EventSecondObject(ii) = NewTag
                                        End If
                                    End If
                                End With
                            Next ii
                        End If
                    End If
                    ' The late-bound reference is cleared before the next junction is read.
                    tJct = Nothing
                Next i
            End If

            'Update remote pipe link in bay pressure regulators
            For i As Integer = 1 To NumberOfComponentTypes(21)
                ' RemotePipeNumber changes only when remote sensing is on, so a stale number on an
                ' unused setting stays as it is.
                With JctReliefValve(i).JReliefValve
                    If .UseRemoteSensing And .RemotePipeNumber = OldTag Then
                        .RemotePipeNumber = NewTag
                    End If
                End With
            Next

        End Sub

		
		''' <summary>
		''' Builds the interface location wording from the location type (0 percent, 1 length, 2
		''' volume) and the interface direction. Any other combination leaves the result as Nothing.
		''' </summary>
		Private Function GetFillingDrainingInterfaceLocationText() As String
			
			Select Case FillingDrainingInitialInterfaceLocationType
				Case 0 'Percent
                    '(pipefillingPhaseInterfaceLiquidGas)
					If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceLiquidGas Then GetFillingDrainingInterfaceLocationText = "Liquid Percent" : Exit Function
					
                    '(pipefillingPhaseInterfaceGasLiquid)
					If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceGasLiquid Then GetFillingDrainingInterfaceLocationText = "Gas Percent" : Exit Function
				Case 2 'Volume
                    '(pipefillingPhaseInterfaceLiquidGas)
					If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceLiquidGas Then GetFillingDrainingInterfaceLocationText = "Liquid Volume" : Exit Function
					
                    '(pipefillingPhaseInterfaceGasLiquid)
					If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceGasLiquid Then GetFillingDrainingInterfaceLocationText = "Gas Volume" : Exit Function
				Case 1 'Length
                    '(pipefillingPhaseInterfaceLiquidGas)
					If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceLiquidGas Then GetFillingDrainingInterfaceLocationText = "Liquid Length" : Exit Function
					
                    '(pipefillingPhaseInterfaceGasLiquid)
					If FillingDrainingInitialState = pipefillingPhaseEnum.pipefillingPhaseInterfaceGasLiquid Then GetFillingDrainingInterfaceLocationText = "Gas Length" : Exit Function
			End Select
			
		End Function
		
		''' <summary>
		''' Gives the initial fill state wording. For an interface state with FillPopUpFlag False,
		''' location type 1 and LiquidGas, the result is "Upstream Liquid Length". A state with no
		''' matching case returns Nothing.
		''' </summary>
		Private Function GetFillingDrainingInitialStateText(Optional ByVal FillPopUpFlag As Boolean = False) As String
			
			Select Case FillingDrainingInitialState
				Case pipefillingPhaseEnum.pipefillingPhaseLiquid
					GetFillingDrainingInitialStateText = "Liquid Full" 
				Case pipefillingPhaseEnum.pipefillingPhaseGas
					GetFillingDrainingInitialStateText = "Gas Full" 
				Case pipefillingPhaseEnum.pipefillingPhaseInterfaceLiquidGas, pipefillingPhaseEnum.pipefillingPhaseInterfaceGasLiquid 
					' The pop-up wording leaves out the location detail.
					If FillPopUpFlag Then
						GetFillingDrainingInitialStateText = "Contains Interface" 
					Else
						GetFillingDrainingInitialStateText = "Upstream " & GetFillingDrainingInterfaceLocationText()
					End If
					
			End Select
			
		End Function
		
#End Region
		
#Region "PrivateMethods"
    ''' <summary>
    ''' Drops references to the pipe's owned data and empties the design alert collection and the
    ''' heat-transfer resistance data.
    ''' </summary>
    Private Sub Class_Terminate_Renamed()

        mvarMDStore = Nothing 'Destroy new dynamic array
        ClearAllDesignAlerts() 'Need to empty collection fully

        mvarViscosityData = Nothing

        ClearHTResistance(0)

        mvarPipeWallHT = Nothing

        'UPGRADE_NOTE: Object mvarAddLossObj may not be destroyed until it is garbage collected. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
        mvarAddLossObj = Nothing

        NSLResistanceData = Nothing
    End Sub
#End Region

    ''' <summary>
    ''' Writes one results record: number, flow, 16 inlet/outlet values, the concentration count N,
    ''' N concentrations, ModelStatus, ChokeStatus as an integer, and then the wall heat-transfer
    ''' text or 0. With N = 2 and no wall data, this gives 24 fields.
    ''' </summary>
    Friend Function ArchiveOutput() As String
        Dim sb As New StringBuilder()
        If EXE_Mode Then On Error Resume Next

        sb.Append(ToSTR(mvarNumber))
        sb.Append("," & CDecimalWrite(ToSTR(OutputFlowPipe)))

        sb.Append("," & CDecimalWrite(ToSTR(mvarPipePressureInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipePressureOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeTempInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeTempOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeEnthInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeEnthOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeAInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeAOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeGammaInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeGammaOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeMachInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeMachOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeRgInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeRgOutlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeZInlet)))
        sb.Append("," & CDecimalWrite(ToSTR(mvarPipeZOutlet)))

        ' The count comes before the values, so a reader knows how many concentration fields
        ' follow.
        sb.Append("," & ToSTR(mvarNumConcentrations))

        For i As Integer = 1 To mvarNumConcentrations
            sb.Append("," & CDecimalWrite(ToSTR(mvarOutputConc(i))))
        Next

        sb.Append("," & ToSTR(ModelStatus))
        sb.Append("," & ToSTR(CInt(ChokeStatus)))

        ' Wall output is written only when heat transfer is modeled, the model is non-zero and the
        ' wall object exists. Otherwise a single 0 keeps the field in place.
        If IsHeatTransferModeled() And HeatTransferModel <> 0 And mvarPipeWallHT IsNot Nothing Then
            sb.Append("," & mvarPipeWallHT.ArchiveOutput())
        Else
            sb.Append("," & ToSTR(0))
        End If

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Writes the sizing record: number, the literal 3, and mvarOptimizeFlag, followed by fields
    ''' only when automated sizing is used. Flags 0 and 2 share one layout, and flags 1 and 5 put
    ''' solver geometry in front of it. Flags 3, 4 and any others add nothing.
    ''' </summary>
    Friend Function ArchiveOptimizationOutput() As String
        If EXE_Mode Then On Error Resume Next
        Dim OSArchiveStr As String

        OSArchiveStr = ToSTR(mvarNumber)
        OSArchiveStr = OSArchiveStr & "," & ToSTR(3)

        OSArchiveStr = OSArchiveStr & "," & ToSTR(mvarOptimizeFlag)

        If IsAutomatedSizingUsedAny() Then
            Select Case mvarOptimizeFlag
                Case 0
                    ' When there are constraint parameters, the two counts are followed by the
                    ' status matrix row by row. For example, 2 constraints by 3 parameters gives 6
                    ' values. With no parameters, two zeros stand in for the counts.
                    If mvarMaxNumConstParams > 0 Then
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarNumConstraints)
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarMaxNumConstParams)

                        For i As Integer = 1 To mvarNumConstraints
                            For j As Integer = 1 To mvarMaxNumConstParams
                                OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarContinousConstraintStatus(i, j))
                            Next j
                        Next i
                    Else
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'NumConstraints
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'MaxNumConstParam
                    End If


                    OSArchiveStr = OSArchiveStr & "," & Size.ToString 'NominalSize
                    OSArchiveStr = OSArchiveStr & "," & MaterialType.ToString

                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(OriginalTotalCost)

                Case 1, 5

                    ' Solver geometry, the material text, the link text from Solver3 and the
                    ' continuous dimensions come before the shared constraint/size/cost fields.
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarSolverIDFeet)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarSolverAreaSqFt)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(Geometry)
                    OSArchiveStr = OSArchiveStr & "," & Material.Trim
                    OSArchiveStr = OSArchiveStr & "," & SolverSize.Trim
                    OSArchiveStr = OSArchiveStr & "," & SolverMaterialType.Trim
                    OSArchiveStr = OSArchiveStr & "," & Solver3.GetPipeLinkCSGText(mvarOptimizeFlag, mvarLinkData, PipeIndex)

                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(ContinuousDiaFt)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(ContinuousWidthFt)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(ContinuousHeightFt)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(DiaNumDiscreteFromCont)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(WidthNumDiscreteFromCont)
                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(HeightNumDiscreteFromCont)

                    If mvarMaxNumConstParams > 0 Then
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarNumConstraints)
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarMaxNumConstParams)

                        For i As Integer = 1 To mvarNumConstraints
                            For j As Integer = 1 To mvarMaxNumConstParams
                                ' Below optimize level 4, zeros are written in place of each
                                ' status, so the field count stays the same at every level.
                                If Optimization_Mod.OptimizationData.OptimizeLevel >= 4 Then
                                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarContinousConstraintStatus(i, j))
                                Else
                                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'NoFreedom
                                End If

                            Next j
                        Next i
                    Else
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'NumConstraints
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'MaxNumConstParam
                    End If


                    OSArchiveStr = OSArchiveStr & "," & Size.ToString 'NominalSize
                    OSArchiveStr = OSArchiveStr & "," & MaterialType.ToString

                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(OriginalTotalCost)

                ' Uses the same layout as flag 0.
                Case 2

                    'Get header line for constraint params
                    If mvarMaxNumConstParams > 0 Then
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarNumConstraints)
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarMaxNumConstParams)

                        For i As Integer = 1 To mvarNumConstraints
                            For j As Integer = 1 To mvarMaxNumConstParams
                                OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(mvarContinousConstraintStatus(i, j))
                            Next j
                        Next i
                    Else
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'NumConstraints
                        OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(0) 'MaxNumConstParam
                    End If


                    OSArchiveStr = OSArchiveStr & "," & Size.ToString 'NominalSize
                    OSArchiveStr = OSArchiveStr & "," & MaterialType.ToString

                    OSArchiveStr = OSArchiveStr & "," & CDecimalWrite(OriginalTotalCost)
                Case 3
                Case 4
            End Select
        End If
        Return OSArchiveStr

    End Function
End Class
