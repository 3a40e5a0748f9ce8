Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class JunctionCommon
	
    ''' <summary>
    ''' Slots are 1-based. Types 7 and 27 always expose three slots whatever the pipe count, while
    ''' other types stop at NumberOfPipes. Reading out of range returns 0, and writing out of range
    ''' is ignored.
    ''' </summary>
    Public Property PipeIndex(Index As Integer) As Integer
        Get
            Dim tempLoadPipeIndex As Integer = 0
            If JctType = 7 Or JctType = 27 Then
                If Index > 0 And Index <= 3 Then
                    tempLoadPipeIndex = mvarPipeIndex(Index)
                End If
            Else
                If Index > 0 And Index <= mvarNumberOfPipes Then
                    tempLoadPipeIndex = mvarPipeIndex(Index)
                End If
            End If
            PipeIndex = tempLoadPipeIndex
        End Get
        Set(Value As Integer)
            ' Index 0 is a reset request. Value is ignored and the array is reallocated with every
            ' slot zeroed: three usable slots for types 7 and 27, otherwise mvarMaxNumPipes.
            If Index = 0 Then
                If JctType = 7 Or JctType = 27 Then
                    ReDim mvarPipeIndex(3)
                Else
                    ReDim mvarPipeIndex(mvarMaxNumPipes)
                End If
            Else
                If JctType = 7 Or JctType = 27 Then
                    If Index > 0 And Index <= 3 Then
                        mvarPipeIndex(Index) = Value
                    End If
                Else
                    If Index > 0 And Index <= mvarNumberOfPipes Then
                        mvarPipeIndex(Index) = Value
                    End If
                End If
            End If
        End Set
    End Property
	
    ''' <summary>
    ''' For types 7 and 27, an index up to 3 is read even when fewer pipes are connected.
    ''' </summary>
    Public ReadOnly Property PipeIndexSigned(Index As Integer) As Integer
        Get
            Dim tempLoadPipeIndexSigned As Integer = 0
            If JctType = 7 Or JctType = 27 Then
                If Index > 0 And Index <= 3 Then
                    tempLoadPipeIndexSigned = mvarPipeIndex(Index)
                End If
            Else
                If Index > 0 And Index <= mvarNumberOfPipes Then
                    tempLoadPipeIndexSigned = mvarPipeIndex(Index)
                End If
            End If
            ' Zero means an empty or out-of-range slot and stays 0. Otherwise the index takes the
            ' sign of its pipe tag, e.g. index 5 with tag -12 gives -5.
            If tempLoadPipeIndexSigned > 0 Then
                tempLoadPipeIndexSigned = Math.Sign(mvarPipeNumber(Index)) * tempLoadPipeIndexSigned
            End If
            PipeIndexSigned = tempLoadPipeIndexSigned
        End Get
    End Property
	
    Public ReadOnly Property AbsoluteLabelX_VR() As Single
        Get
            ' An offset at or below -999990 means no label position is stored, so the label sits
            ' at the center. Otherwise the offset is relative to the center, e.g. offset 10 with
            ' center 200 gives 210.
            If VRLabelX > -999990 Then
                AbsoluteLabelX_VR = VRLabelX + CenterX
            Else
                AbsoluteLabelX_VR = CenterX
            End If
        End Get
    End Property
	
    Public ReadOnly Property AbsoluteLabelY_VR() As Single
        Get
            ' This follows the same rule as the X offset.
            If VRLabelY > -999990 Then
                AbsoluteLabelY_VR = VRLabelY + CenterY
            Else
                AbsoluteLabelY_VR = CenterY
            End If
        End Get
    End Property
	
    Public ReadOnly Property GetFirstOpenUpstreamPipeIndex(Optional ByVal ReturnSigned As Boolean = False) As Integer
        Get
            Dim TempGetFirstOpenUpstreamPipeIndex As Integer
            Dim i As Integer
            
            ' The handler is armed only in EXE mode. There an error is logged and the result is 0;
            ' otherwise the error propagates to the caller.
            If GlobalDeclarations.EXE_Mode = True Then On Error GoTo UpstreamErr
            
            TempGetFirstOpenUpstreamPipeIndex = 0

            'preferentially set the return value to the first pipe
            'that is open at the upstream end
            For i = 1 To mvarNumberOfPipes
                If mvarPipeNumber(i) > 0 Then
                    ' The cached index is resolved from the tag on first use, so this getter can
                    ' write to the pipe index array.
                    If mvarPipeIndex(i) = 0 Then mvarPipeIndex(i) = PipeIndexFromTag(mvarPipeNumber(i))
                    ' An empty PipeClosedBy string counts as open.
                    If GlobalDeclarations.PipeObj(mvarPipeIndex(i)).PipeClosedBy.Length = 0 Then
                        TempGetFirstOpenUpstreamPipeIndex = mvarPipeIndex(i)
                        Exit For
                    End If
                End If
            Next i
            
            'if no open upstream pipe was found,
            'set the return value to the first pipe at the upstream end.
            If (TempGetFirstOpenUpstreamPipeIndex = 0) And (mvarNumberOfPipes > 0) Then
                If ReturnSigned Then
                    TempGetFirstOpenUpstreamPipeIndex = PipeIndexSigned(1)
                Else
                    TempGetFirstOpenUpstreamPipeIndex = mvarPipeIndex(1)
                    If TempGetFirstOpenUpstreamPipeIndex = 0 Then TempGetFirstOpenUpstreamPipeIndex = PipeIndexFromTag(mvarPipeNumber(1))
                End If
            End If
            
            GetFirstOpenUpstreamPipeIndex = TempGetFirstOpenUpstreamPipeIndex
            
            Exit Property

UpstreamErr: 
            WriteDebug("Junction GetFirstOpenUpstreamPipeIndex: Error " & CStr(Err.Number))
        End Get
    End Property
	
    Public ReadOnly Property GetUpstreamPipeIndex(Optional ByVal AllowMoreThanTwoPipes As Boolean = False) As Integer
        Get
            
            Dim X As Integer
            Dim i As Integer
            
            If GlobalDeclarations.EXE_Mode = True Then On Error GoTo PipeErr
            
            ' With more than two pipes there is no single upstream pipe, so 0 is returned unless
            ' the caller opts in. With the opt-in, the first positively tagged pipe wins.
            If mvarNumberOfPipes > 2 And AllowMoreThanTwoPipes = False Then
                GetUpstreamPipeIndex = 0
                Exit Property
            End If
            
            X = 0
            ' The index is always resolved from the tag, not from the cached index array. The
            ' result is 0 when no tag is positive.
            For i = 1 To mvarNumberOfPipes
                If mvarPipeNumber(i) > 0 Then
                    X = PipeIndexFromTag(mvarPipeNumber(i))
                    Exit For
                End If
            Next i
            
            GetUpstreamPipeIndex = X
            Exit Property

PipeErr: 
            
            WriteDebug("GetUpstreamPipeIndex: Error " & CStr(Err.Number))
            GetUpstreamPipeIndex = 0
            
        End Get
    End Property
	
    Public ReadOnly Property GetDownstreamPipeIndex() As Integer
        Get
            
            Dim X As Integer
            Dim i As Integer
            
            If GlobalDeclarations.EXE_Mode = True Then On Error GoTo PipeErr
            
            ' Unlike the upstream version there is no opt-in, so a junction with three or more
            ' pipes always gives 0.
            If mvarNumberOfPipes > 2 Then
                GetDownstreamPipeIndex = 0
                Exit Property
            End If
            
            X = 0
            For i = 1 To mvarNumberOfPipes
                ' A negative tag marks the downstream pipe, and that negative tag is passed to
                ' PipeIndexFromTag unchanged.
                If mvarPipeNumber(i) < 0 Then
                    X = PipeIndexFromTag(mvarPipeNumber(i))
                    Exit For
                End If
            Next i
            
            GetDownstreamPipeIndex = X
            Exit Property

PipeErr: 
            
            WriteDebug("GetDownstreamPipeIndex: Error " & CStr(Err.Number))
            GetDownstreamPipeIndex = 0
            
        End Get
    End Property
	
    ''' <summary>
    ''' The up endpoint defaults to 2 and the down endpoint to 1, and these stay when no pipe is
    ''' matched. With a single pipe only the up pair is set, and the down index stays 0.
    ''' </summary>
    Public Sub GetUpDownPipesBasedOnFlow(ByRef UpPipeIndex As Integer, ByRef UpPipeEndPoint As Integer, ByRef DownPipeIndex As Integer, ByRef DownPipeEndPoint As Integer)
        Dim i As Integer
        UpPipeIndex = 0
        UpPipeEndPoint = 2
        DownPipeIndex = 0
        DownPipeEndPoint = 1
        If mvarNumberOfPipes = 1 Then
            UpPipeIndex = mvarPipeIndex(1)
            If UpPipeIndex = 0 Then UpPipeIndex = PipeIndexFromTag(mvarPipeNumber(1))
            UpPipeEndPoint = SolveMod.FindPipeEndpoint(UpPipeIndex, JctIndex)
        Else
            For i = 1 To mvarNumberOfPipes
                
                ' Zero cached indexes are filled from the tag here, so this Sub can change the
                ' stored pipe index array.
                If mvarPipeIndex(i) = 0 Then mvarPipeIndex(i) = PipeIndexFromTag(mvarPipeNumber(i))
                If UpPipeIndex = 0 Then
                    If (mvarPipeIndex(i) > 0) Then
                        ' A positive product marks the upstream pipe. For example, tag -4 with
                        ' flow -3 gives 3 and counts as upstream, while tag 4 with the same flow
                        ' gives -3 and counts as downstream.
                        If GlobalDeclarations.PipeObj(mvarPipeIndex(i)).OutputFlowPipe * Math.Sign(mvarPipeNumber(i)) > 0 Then
                            UpPipeIndex = mvarPipeIndex(i)
                            UpPipeEndPoint = SolveMod.FindPipeEndpoint(UpPipeIndex, JctIndex)
                        End If
                    End If
                End If
                If DownPipeIndex = 0 Then
                    If (mvarPipeIndex(i) > 0) Then
                        If GlobalDeclarations.PipeObj(mvarPipeIndex(i)).OutputFlowPipe * Math.Sign(mvarPipeNumber(i)) < 0 Then
                            DownPipeIndex = mvarPipeIndex(i)
                            DownPipeEndPoint = SolveMod.FindPipeEndpoint(DownPipeIndex, JctIndex)
                        End If
                    End If
                End If
                ' The first pipe found for each side wins, and later pipes with the same flow sign
                ' are not considered.
                If UpPipeIndex > 0 And DownPipeIndex > 0 Then Exit For
            Next i
            ' When no pipe has a nonzero flow, slots 1 and 2 are returned without looking up their
            ' endpoints. When only one side is found, the other stays 0.
            If (UpPipeIndex = 0) And (DownPipeIndex = 0) Then
                UpPipeIndex = PipeIndex(1)
                DownPipeIndex = PipeIndex(2)
            End If
        End If
    End Sub
	
    Public Property ImageSize() As Single
        Get
            Return mvarImageSize
        End Get
        Set(Value As Single)
            mvarImageSize = Value
            
            ' The image is refreshed on every set, even when the size is unchanged.
            UpdateJctImageSize()
        End Set
    End Property
	
    Public ReadOnly Property SpecificJunctionType() As Object
        Get
            SpecificJunctionType = Nothing
            
            If Not mvarInternalType Is Nothing Then
                SpecificJunctionType = mvarInternalType
            End If
        End Get
    End Property
	
    Public ReadOnly Property ModifiedDescendantsExist As Boolean
        Get
            Return False
        End Get
    End Property
	
    Public ReadOnly Property AbsoluteLabelX() As Single
        Get
            AbsoluteLabelX = GoJunction.AFTLabel.Left
        End Get
    End Property
	
    Public ReadOnly Property AbsoluteLabelY() As Single
        Get
            AbsoluteLabelY = GoJunction.AFTLabel.Top
        End Get
    End Property
	
    Public ReadOnly Property OptLinking() As Object
        Get
            
            If GlobalDeclarations.EXE_Mode = True Then On Error GoTo ErrSet
            
            ' The result is nonzero only when automated sizing is in use and the junction is at
            ' the discrete level. Any error in EXE mode yields 0.
            If GlobalDeclarations.IsAutomatedSizingUsedAny() Then
                'if this is a discrete sizing object, this returns the discrete size table
                'link number. Otherwise, this returns 0.
                If JctOptimizationLevel = GlobalDeclarations.optlevelEnum.optlevelDiscrete Then
                    OptLinking = mvarInternalType.LinkData
                Else
                    OptLinking = 0
                End If
            Else
                OptLinking = 0
            End If
            Exit Property

ErrSet: 
            OptLinking = 0
            
        End Get
    End Property
	
    Public Property JctIndex() As Integer
        Get
            Return mvarJctIndex
        End Get
        Set(Value As Integer)
            If GlobalDeclarations.EXE_Mode = True Then On Error GoTo ErrSet
            
            ' This keeps the internal type's ParentJctIndex in step, and pushes it only when the
            ' index actually changes.
            If JctIndex <> Value Then
                mvarJctIndex = Value
                If Not mvarInternalType Is Nothing Then
                    mvarInternalType.ParentJctIndex = mvarJctIndex
                End If
            End If
            
ErrSet: 
        End Set
    End Property
	
    Public ReadOnly Property JOrifice() As Orifice
        Get
            JOrifice = Nothing
            
            If Not mvarOrifice Is Nothing Then
                JOrifice = mvarOrifice
            End If
        End Get
    End Property
	
    Public ReadOnly Property JPresKnown() As AssignedPressure
        Get
            JPresKnown = Nothing
            
            If Not mvarPressureKnown Is Nothing Then
                JPresKnown = mvarPressureKnown
            End If
        End Get
    End Property
	
    Public ReadOnly Property JPump() As Pump
        Get
            JPump = Nothing
            
            If Not mvarPump Is Nothing Then
                JPump = mvarPump
            End If
        End Get
    End Property
	
    Public ReadOnly Property JTank() As Tank
        Get
            JTank = Nothing
            
            If Not mvarTank Is Nothing Then
                JTank = mvarTank
            End If
        End Get
    End Property
	
    Public ReadOnly Property JScreen() As Screen_Cls
        Get
            JScreen = Nothing
            
            If Not mvarScreen Is Nothing Then
                JScreen = mvarScreen
            End If
        End Get
    End Property
	
    Public ReadOnly Property JSpray() As Spray
        Get
            JSpray = Nothing
            
            If Not mvarSpray Is Nothing Then
                JSpray = mvarSpray
            End If
        End Get
    End Property
	
    Public ReadOnly Property JTeeWye() As TeeWye
        Get
            JTeeWye = Nothing
            
            If Not mvarTeeWye Is Nothing Then
                JTeeWye = mvarTeeWye
            End If
        End Get
    End Property
	
    'Notes property
    Public Property Notes() As String
        Get
            Return mvarNotes
        End Get
        Set(Value As String)
            mvarNotes = Value
        End Set
    End Property
	
    'now SolutionStatus property
    Public Property SolutionStatus() As Integer
        Get
            Return mvarSolutionStatus
        End Get
        Set(Value As Integer)
            mvarSolutionStatus = Value
        End Set
    End Property
	
    'ModelStatus property
    'ModelStatus reflects the status of a component (or "data object")
    'with respect to how the model is set up, not the quality of the
    'solution itself.
    Public Property ModelStatus() As Integer
        Get
            Return mvarModelStatus
        End Get
        Set(Value As Integer)
            'set new value
            mvarModelStatus = Value
        End Set
    End Property
    Public Property SpecialCondition() As Integer
        Get
            Return mvarSpecialCondition
        End Get
        Set(Value As Integer)
            mvarSpecialCondition = Value
            ' The solver copy follows every set, including a set with the unchanged value.
            SpecialConditionSolver = mvarSpecialCondition
        End Set
    End Property
    Public Property InitialTemperatureUnits() As String
        Get
            Return mvarInitialTemperatureUnits
        End Get
        Set(Value As String)
            mvarInitialTemperatureUnits = Value
        End Set
    End Property
    Public Property InitialTemperature() As Double
        Get
            Return mvarInitialTemperature
        End Get
        Set(Value As Double)
            mvarInitialTemperature = Value
        End Set
    End Property
    Public Property InitialPressureUnits() As String
        Get
            Return mvarInitialPressureUnits
        End Get
        Set(Value As String)
            mvarInitialPressureUnits = Value
        End Set
    End Property
    Public Property InitialPressure() As Double
        Get
            Return mvarInitialPressure
        End Get
        Set(Value As Double)
            mvarInitialPressure = Value
        End Set
    End Property
    Public Property InitialPressureType() As Integer
        Get
            Return mvarInitialPressureType
        End Get
        Set(Value As Integer)
            mvarInitialPressureType = Value
        End Set
    End Property
	
    ''' <summary>
    ''' Location is ignored; this always returns the converted inlet elevation.
    ''' </summary>
    Public ReadOnly Property JctElevation(Optional ByVal Location As Integer = 1) As Single
        Get
            JctElevation = mvarJctElevation
        End Get
    End Property
	
    'Elevation Units property
    Public Property ElevationUnits() As String
        Get
            ElevationUnits = mvarElevationUnits
        End Get
        Set(Value As String)
            
            'update elevation units
            If EXE_Mode = True Then On Error GoTo ErrHandler
            
            ' Units are checked before trimming but stored trimmed. For known units both converted
            ' elevations are recomputed from the raw ones. Unknown units, or an error in EXE mode,
            ' set "None" and zero both converted values.
            If UnitsExist(Value) = True Then
                mvarElevationUnits = Value.Trim()
                mvarJctElevation = Convert_To_Feet(mvarElevationUnits) * mvarElevation
                ' Without a second elevation the outlet copies the inlet, so the raw ElevationOut
                ' value is not used here.
                If SecondElevationUsed Then
                    mvarJctElevationOut = Convert_To_Feet(mvarElevationUnits) * mvarElevationOut
                Else
                    mvarJctElevationOut = mvarJctElevation
                End If
            Else
                mvarElevationUnits = "None"
                mvarJctElevation = 0
                mvarJctElevationOut = 0
            End If
            
            Exit Property
            
            'if no units, set values to zero
ErrHandler: 
            mvarElevationUnits = "None"
            mvarJctElevation = 0
            mvarJctElevationOut = 0
            
        End Set
    End Property
	
    ''' <summary>
    ''' The early exit compares only the raw value. A change of units goes through ElevationUnits,
    ''' which recomputes the converted values itself.
    ''' </summary>
    Public Property Elevation() As Single
        Get
            Elevation = mvarElevation
        End Get
        Set(Value As Single)
            'mirror pipe elevations in junction object
            
            If EXE_Mode = True Then On Error GoTo ErrSet
            
            'don't update values unless something has changed.
            'This allows batch processes to set these values
            'unconditionally and avoid unnecessary action.
            If mvarElevation = Value Then Exit Property
            
            mvarElevation = Value
            
            ' With unknown units the raw value is stored, but the converted elevations keep their
            ' previous values.
            If UnitsExist(mvarElevationUnits) = True Then
                mvarJctElevation = Convert_To_Feet(mvarElevationUnits) * mvarElevation
                If Not SecondElevationUsed Then
                    mvarJctElevationOut = mvarJctElevation
                End If
            End If
            
            Exit Property
ErrSet: 
            
        End Set
    End Property
	
    Public ReadOnly Property PipeNumber(Index As Integer) As Integer
        Get
            
            If EXE_Mode = True Then On Error GoTo ErrHandler
            
            'if the index is out of bounds for this junction type,
            'return 0.
            If JctType = 7 Or JctType = 27 Then
                ' These are the same bounds as PipeIndex. Outside them, or on an error in EXE
                ' mode, 0 is returned. The upstream and downstream properties above treat positive
                ' tags as upstream and negative tags as downstream.
                If Index <= 0 Or Index > 3 Then
                    PipeNumber = 0
                Else
                    PipeNumber = mvarPipeNumber(Index)
                End If
            Else
                If Index <= 0 Or Index > mvarNumberOfPipes Then
                    PipeNumber = 0
                Else
                    PipeNumber = mvarPipeNumber(Index)
                End If
            End If
            
            Exit Property
ErrHandler: 
            
            'pipe number was not set, set to Null
            PipeNumber = 0
            
        End Get
    End Property
	
    Public ReadOnly Property NumberOfPipes() As Integer
        Get
            NumberOfPipes = mvarNumberOfPipes
        End Get
    End Property
	
    Public Property Name() As String
        Get
            Name = mvarName
        End Get
        Set(Value As String)
            
            Dim ols As String
            
            If EXE_Mode = True Then On Error GoTo ErrHandler
            
            ols = mvarName
            ' The name is cleaned before comparing, so a value that cleans to the current name
            ' triggers no graphics flag and no label update.
            Value = Clean_String(Value, Nothing)
            mvarName = Value
            
            'if name hasn't changed, get out.
            If mvarName = ols Then Exit Property
            
            ' Temporary objects never raise the graphics change flag.
            If Not ThisIsATempObj Then GlobalDeclarations.GraphicsChange = True
            
            'if a label action is not instituted, update the label here
            If LoadFlag = False Then UpdateJctLabel(True)
            
            Exit Property
ErrHandler: 
            
        End Set
    End Property
	
    'NumCostDBsUsed property
    Public ReadOnly Property NumCostDBsUsed() As Integer
        Get
            NumCostDBsUsed = mvarNumCostDBsUsed
        End Get
    End Property
	
    'NumCostItems property
    Public ReadOnly Property NumCostItems() As Integer
        Get
            NumCostItems = mvarNumCostItems
        End Get
    End Property
	
    'NumCostMults property
    Public ReadOnly Property NumCostMults() As Integer
        Get
            NumCostMults = mvarNumCostMults
        End Get
    End Property
	
    ''' <summary>
    ''' Renumbering remaps every record keyed by the old tag, so the steps below all read the old
    ''' mvarNumber and the field is assigned only near the end. Assigning it earlier would make each
    ''' remap look up the new tag. Setting the current number does nothing.
    ''' </summary>
    Public Property Number() As Integer
        Get
            Number = mvarNumber
        End Get
        Set(Value As Integer)
            
            Dim Ignore, X As Integer
            Dim PipeIndex As Integer
            Dim oldnum As Integer
            
            If EXE_Mode = True Then On Error GoTo SetErr

            'quit without action if the new number is the same as the
            'old, since there is nothing to change.
            If Value = mvarNumber Then Exit Property
            oldnum = mvarNumber

            ' During loading, the tag registers, scenarios, graphs, bookmarks, groups, raw data
            ' and linked objects are not remapped. The pipe tags, design alerts, layering and PFA
            ' tag below are updated in both cases.
            If Not LoadFlag Then
                
                'if this is not the initial load, change object tags in
                '   (1) Connve records
                '   (2) Scenario records
                '   (3) Children Scenario records
                '   (4) Graph Panel records
                '   (5) Bookmark records
                '   (6) Workspace Group records
                '   (7) Group Summary Calc records
                '
                '   Objects with number 0 are never changed

                ComponentData.JctTagRegister.ChangeTag(mvarNumber, Value, ComponentData.ScenarioMgr.CurrentPathName, JctIndex, JctType)

                'update scenario dsg, inc data objects, data override, data embedded costs,
                '   get and assign data objects, and curve data object collections
                ComponentData.ScenarioMgr.Scenario(ComponentData.ScenarioMgr.CurrentNumber).ChangeScenarioJctPipe(ComponentData.objtypesEnum.objtypeJct, mvarNumber, Value, mvarName, JctType)

                'update child scenario objects
                ComponentData.ScenarioMgr.ChangeChildrenTags(1, ComponentData.ScenarioMgr.CurrentPathName, mvarNumber, Value, mvarName, JctType)

                'update all objects of this type in the drawing 
                Graph.GraphItemsUpdateJctTags(mvarNumber, Value)

                'update bookmarks
                ComponentData.Bookmarks.ChangeBookmarkTag(mvarNumber, Value, 1)

                'update workspace group records
                ComponentData.WkspGroups.ChangeObjTag(ComponentData.objtypesEnum.objtypeJct, mvarNumber, Value)

                'update group summary calc records
                'Currently not skipped in parent scenarios
                If ComponentData.JctTagRegister.IsTagUsedInAParentScenario(mvarNumber) = False Then
                    ' Group summary calc records are remapped only when no parent scenario uses
                    ' the old tag.
                    GlobalDeclarations.GSCManager.ChangeObjTag(1, mvarNumber, Value)
                End If

                'update Deltas in Output_Mod
                ChangeJctDeltas(mvarNumber, Value)

                ' The raw data reference is moved by removing the old tag and adding the new one,
                ' for the current scenario only.
                If EmptyString(RawDataFileName) = False Then
                    ComponentData.RawDataManager.RemoveRawDataReference(RawDataFileName, mvarNumber, ComponentData.ScenarioMgr.CurrentNumber)
                    'add references to new tag
                    X = ComponentData.RawDataManager.AddRawDataReference(RawDataFileName, Value, ComponentData.ScenarioMgr.CurrentNumber, 1)
                End If

                If JctType = 17 Then mvarInternalType.UpdateRawDataLink(mvarNumber, Value)

                If JctType = 15 And Output_Mod.IsHeatTransferModeled() Then
                    'are there any heat exchangers linked to this multi-heat exchanger?
                    If JHeatExch.LinkThermalToHexNumber > 0 Then
                        'update the link number in those heat exchangers
                        JHeatExch.LinkThermalToHexIndex = JctIndexFromTag(JHeatExch.LinkThermalToHexNumber)
                        ' Only the linked exchanger's back-reference is rewritten, and nothing
                        ' happens if its tag no longer resolves.
                        If JHeatExch.LinkThermalToHexIndex > 0 Then
                            GlobalDeclarations.JctObj(JHeatExch.LinkThermalToHexIndex).JHeatExch.LinkThermalToHexNumber = Value
                        End If
                    End If
                End If

                'update any pump takeoff objects that link to it
                If JctType = 17 Then
                    ' For takeoff pumps, the partner's reference back to this pump is rewritten.
                    ' When both links are set, only the upstream one is followed.
                    If JPump.PumpCategory = 2 Then
                        If JPump.UpstreamJctForTakeoffCalcs > 0 Then
                            GlobalDeclarations.JctObj(JctIndexFromTag(JPump.UpstreamJctForTakeoffCalcs)).JPump.DownstreamJctForTakeoffCalcs = Value
                        ElseIf JPump.DownstreamJctForTakeoffCalcs > 0 Then
                            GlobalDeclarations.JctObj(JctIndexFromTag(JPump.DownstreamJctForTakeoffCalcs)).JPump.UpstreamJctForTakeoffCalcs = Value
                        Else
                            'presumably if one of the ends were not linked, the other
                            'end wouldn't be linked either, so take no action.
                        End If
                    End If
                End If

            End If
            
            'update design alert data
            If NumDesignAlerts > 0 Then
                ComponentData.DesignAlertMgr.ReMapAllObjectsAndSets()
            End If
            
            'update graphics change flag to reflect jct num change
            If Not ThisIsATempObj Then GlobalDeclarations.GraphicsChange = True
            
            'for all pipes connected to this junction,
            'change pipe number in jct number array
            For X = 1 To mvarNumberOfPipes
                ' Pipes are found by absolute tag, and the sign tells the pipe which of its ends
                ' is attached here.
                PipeIndex = PipeIndexFromTag(System.Math.Abs(mvarPipeNumber(X)))
                ' Pipes whose tag does not resolve to an object are skipped.
                If Not GlobalDeclarations.PipeObj(PipeIndex) Is Nothing Then
                    Ignore = GlobalDeclarations.PipeObj(PipeIndex).UpdateJctTag(System.Math.Sign(mvarPipeNumber(X)), Value, JctIndex, True, False)
                End If
            Next X
            
            '(Update event parameters)
            '   For all event parameters for this junction,
            '   if the referenced object is this object,
            '   change the parameter type if necessary

            For IndexNumber As Integer = 1 To GlobalDeclarations.MaxJctIndex
                Dim uo As Object
                uo = GlobalDeclarations.JctObj(IndexNumber).SpecificJunctionType
                If uo.JctHasEvents Then
                    If uo.AbsoluteTime >= GlobalDeclarations.TransientTypeEnum.TransientTypeSingleEvent Then
                        For EventIndex As Integer = 0 To 1
                            If (EventParameterType(uo.EventParameter(EventIndex)) >= 1) And (oldnum > 0) Then
                                'if this parameter references an object (EventParameter type <> 0),
                                'an object has been deleted (tag number > 0)
                                'and this parameter references the deleted object (tag number matches),
                                'change the reference. ensure that objects deleted are pipes or junctions.
                                If uo.EventFirstObject(EventIndex) = oldnum Then uo.EventFirstObject(EventIndex) = Value
                            End If
                        Next EventIndex
                    End If
                End If
                uo = Nothing
            Next IndexNumber
            
            'update form level focus references
            'Group processor form only
            If GlobalDeclarations.FORMMDI.pfaAccess = GlobalDeclarations.pfaAccessEnum.pfaAccessUse Then
                ' Tag 0 is never remapped, so an unset pulse location stays unset.
                If (ComponentData.PFAParameters.PFAPulseLocationTag = mvarNumber) And (mvarNumber <> 0) Then
                    ComponentData.PFAParameters.PFAPulseLocationTag = Value
                End If
            End If
            
            'update design junction record
            If GlobalDeclarations.IsAutomatedSizingUsedAny() = True Then
                If Optimization_Mod.OptimizationData.DependentDesignJctMgr.BaseJctRecordExists(mvarNumber) = True Then
                    Optimization_Mod.OptimizationData.DependentDesignJctMgr.BaseJctTagChanged(mvarNumber, Value)
                End If
            End If
            
            'set the comparison layer reload flag
            'GraphPanel
            SetAllScenarioComparisonLayersReloadFlag()
            
            'update extended layering
            LayerRenumberObject(mvarNumber, Value, False)
            
            'finally, set number
            mvarNumber = Value
            
            'if label action is not instituted, update the label here
            If LoadFlag = False Then UpdateJctLabel(True)
            
            Exit Property
SetErr: 
            
        End Set
    End Property
	
    Public ReadOnly Property MaxNumPipes() As Integer
        Get
            MaxNumPipes = mvarMaxNumPipes
        End Get
    End Property
	
    'Valve object
    Public ReadOnly Property JValve() As Valve
        Get
            JValve = Nothing
            
            If Not mvarValve Is Nothing Then
                JValve = mvarValve
            End If
        End Get
    End Property
	
    'Branch object
    Public ReadOnly Property JBranch() As Branch
        Get
            JBranch = Nothing
            
            If Not mvarBranch Is Nothing Then
                JBranch = mvarBranch
            End If
        End Get
    End Property
	
    'ControlValve object
    Public ReadOnly Property JControlValve() As ControlValve
        Get
            JControlValve = Nothing
            
            If Not mvarControlValve Is Nothing Then
                JControlValve = mvarControlValve
            End If
        End Get
    End Property
	
    'DeadEnd object
    Public ReadOnly Property JDeadEnd() As DeadEnd
        Get
            JDeadEnd = Nothing
            
            If Not mvarDeadEnd Is Nothing Then
                JDeadEnd = mvarDeadEnd
            End If
        End Get
    End Property
	
    'Venturi object
    Public ReadOnly Property JVenturi() As Venturi
        Get
            JVenturi = Nothing
            
            If Not mvarVenturi Is Nothing Then
                JVenturi = mvarVenturi
            End If
        End Get
    End Property
	
    'Elbow object
    Public ReadOnly Property JElbow() As Bend
        Get
            JElbow = Nothing
            
            If Not mvarElbow Is Nothing Then
                JElbow = mvarElbow
            End If
        End Get
    End Property
	
    'HeatExchanger object
    Public ReadOnly Property JHeatExch() As HeatExchanger
        Get
            JHeatExch = Nothing
            
            If Not mvarHeatExch Is Nothing Then
                JHeatExch = mvarHeatExch
            End If
        End Get
    End Property
	
    Public ReadOnly Property JFlowKnown() As AssignedFlow
        Get
            JFlowKnown = Nothing
            
            If Not mvarFlowKnown Is Nothing Then
                JFlowKnown = mvarFlowKnown
            End If
        End Get
    End Property
	
    Public ReadOnly Property JGenComp() As GeneralComponent
        Get
            JGenComp = Nothing
            
            If Not mvarGenComp Is Nothing Then
                JGenComp = mvarGenComp
            End If
        End Get
    End Property
	
    Public ReadOnly Property JCheckValve() As CheckValve
        Get
            JCheckValve = Nothing
            
            If Not mvarCheckValve Is Nothing Then
                JCheckValve = mvarCheckValve
            End If
        End Get
    End Property
	
    Public ReadOnly Property JReliefValve() As ReliefValve
        Get
            JReliefValve = Nothing
            
            If Not mvarReliefValve Is Nothing Then
                JReliefValve = mvarReliefValve
            End If
        End Get
    End Property
	
    Public ReadOnly Property JThreeWayValve() As ThreeWayValve
        Get
            JThreeWayValve = Nothing
            
            If Not mvarThreeWayValve Is Nothing Then
                JThreeWayValve = mvarThreeWayValve
            End If
        End Get
    End Property
	
    'AreaChange object
    Public ReadOnly Property JAreaChange() As AreaChange
        Get
            JAreaChange = Nothing
            If Not mvarAreaChange Is Nothing Then
                JAreaChange = mvarAreaChange
            End If
        End Get
    End Property
	
    Public ReadOnly Property JctSupportsTransientData() As Boolean
        Get
            ' This needs mvarInternalType to be set.
            JctSupportsTransientData = mvarInternalType.JctSupportsTransientData
        End Get
    End Property
	
    ''' <summary>
    ''' The pipe count lives in mvarTempNumPipes. A change is also pushed to the internal type as
    ''' NumJctTypePipes so both counts agree, while setting the same value does nothing.
    ''' </summary>
    Private Property mvarNumberOfPipes() As Integer
        Get
            mvarNumberOfPipes = mvarTempNumPipes
        End Get
        Set(Value As Integer)
            'don't update values unless something has changed.
            'This allows batch processes to set these values
            'unconditionally and avoid unnecessary action.
            If mvarTempNumPipes = Value Then Exit Property
            
            mvarTempNumPipes = Value
            If Not mvarInternalType Is Nothing Then
                mvarInternalType.NumJctTypePipes = Value
            End If
        End Set
    End Property
	
    'although the actual junction could presumably query the pump object
    'to see the optimize flag, it is necessary to check what a possibly
    'not-yet-changed jcttype is, since the data has not been transferred
    '(and could have an old value that is not used) if jcttype has been
    'changed.
    Public ReadOnly Property JctOptimizationLevel() As GlobalDeclarations.optlevelEnum
        Get
            
            If EXE_Mode = True Then On Error GoTo ErrOut
            
            'assign variable local to function
            JctOptimizationLevel = mvarInternalType.OptimizeFlag
            
            Exit Property
ErrOut:
        End Get
    End Property
	
    'KBaseCostIndex property
    Public ReadOnly Property KBaseCostIndex(Index As Integer) As Integer
        Get
            ' The index is 1-based; anything outside 1 to NumKBaseCosts gives 0.
            KBaseCostIndex = 0
            If Index > 0 And Index <= mvarNumKBaseCosts Then
                KBaseCostIndex = mvarKBaseCostIndex(Index)
            End If
        End Get
    End Property
	
    'NumCostItems property
    Public ReadOnly Property NumCostTypeAmounts() As Integer
        Get
            NumCostTypeAmounts = mvarNumCostTypeAmounts
        End Get
    End Property
	
    'NumEnergyCostDBsUsed property
    Public ReadOnly Property NumEnergyCostDBsUsed() As Integer
        Get
            NumEnergyCostDBsUsed = mvarNumEnergyCostDBsUsed
        End Get
    End Property
	
    Public ReadOnly Property NumKBaseCosts() As Integer
        Get
            NumKBaseCosts = mvarNumKBaseCosts
        End Get
    End Property
	
    Public ReadOnly Property NumMaxCostGroups() As Integer
        Get
            NumMaxCostGroups = mvarNumMaxCostGps
        End Get
    End Property
	
    Public Property ElevationOut() As Single
        Get
            ElevationOut = mvarElevationOut
        End Get
        Set(Value As Single)
            'mirror pipe elevations in junction object
            If EXE_Mode = True Then On Error GoTo ErrSet
            
            'don't update values unless something has changed.
            'This allows batch processes to set these values
            'unconditionally and avoid unnecessary action.
            If mvarElevationOut = Value Then Exit Property
            
            mvarElevationOut = Value
            ' The converted outlet is updated even when no second elevation is used. In that case
            ' ElevationUnits, or a change to Elevation, copies the inlet value over it.
            If UnitsExist(mvarElevationUnits) = True Then
                mvarJctElevationOut = Convert_To_Feet(mvarElevationUnits) * mvarElevationOut
            End If
            
            Exit Property
ErrSet: 
            
        End Set
    End Property
	
    ''' <summary>
    ''' Returns True when any missing or disconnected database was found, whether or not it was
    ''' removed. An error in EXE mode returns False.
    ''' </summary>
    Public Function RemoveDisconnectedDBs(Optional ByRef CheckOnly As Boolean = False) As Boolean
        'remove database information for unconnected db objects
        'returns True if any disconnected dbs are found, false otherwise.
        
        Dim DBIndex, i As Integer
        Dim DBFound As Boolean
        Dim vDBField As Integer
        Dim DBDesc As String
        Dim vResults As Boolean
        
        If EXE_Mode = True Then On Error GoTo ErrHandler
        
        'for all connected water databases, if connection does not exist,
        'then remove the information for that database from the object by calling the appropriate method.
        DBFound = False
        vResults = True
        ' Passes repeat until one removes nothing, because each pass fixes its For bound at the
        ' start and the list changes on removal. In CheckOnly mode nothing is removed, so a single
        ' pass runs.
        While vResults = True
            vResults = False
            With Me
                For i = 1 To .NumCostDBsUsed
                    ' The "%ALL%" placeholder is never removed.
                    If .CostDBDesc(i) = "%ALL%" Then GoTo NextCostDB
                    
                    'store the database name
                    DBDesc = .CostDBDesc(i)
                    
                    'get the costdb index
                    DBIndex = GetDBIndex(DBDesc)
                    
                    'if index does not exist, remove db
                    If DBIndex = 0 Then
                        If CheckOnly = False Then
                            RemoveCostDB(DBDesc, False)
                            vResults = True
                        End If
                        DBFound = True
                        GoTo NextCostDB
                    Else
                        'else if none of the db fields are connected, remove db
                        
                        'only the custom cost field is a part of the object.
                        With ComponentData.DatabaseObj(DBIndex)
                            ' A database that exists but has field 11 unconnected is removed the
                            ' same way as a missing one.
                            vDBField = 11
                            If .IsDBFieldConnected(vDBField) = False Then
                                If CheckOnly = False Then
                                    RemoveCostDB(DBDesc, False)
                                    vResults = True
                                End If
                                DBFound = True
                                GoTo NextCostDB
                            End If
                        End With
                    End If
NextCostDB: 
                Next i
            End With
        End While
        
        'reset database if more than zero and all are fired
        If mvarNumCostDBsUsed = 0 Then
            ' This also runs in CheckOnly mode, so an empty list gets the "%ALL%" placeholder
            ' either way.
            AddCostDB("%ALL%", False)
        End If
        
        'only do energy databases for pumps, due to special energy cost bookkeeping engine.
        If JctType = 17 Then
            'for all connected water databases, if connection does not exist,
            'then remove the information for that database from the object by calling the appropriate method.
            vResults = True
            While vResults = True
                vResults = False
                With Me
                    For i = 1 To .NumEnergyCostDBsUsed
                        If .EnergyCostDBDesc(i) = "%ALL%" Then GoTo NextEnergyCostDB
                        
                        'store the database name
                        DBDesc = .EnergyCostDBDesc(i)
                        
                        'get the costdb index
                        DBIndex = GetDBIndex(DBDesc)
                        
                        'if index does not exist, remove db
                        If DBIndex = 0 Then
                            If CheckOnly = False Then
                                RemoveCostDB(DBDesc, True)
                                vResults = True
                            End If
                            DBFound = True
                            GoTo NextEnergyCostDB
                        Else
                            'else if none of the db fields are connected, remove db
                            
                            'only the energy cost field is a part of the object.
                            With ComponentData.DatabaseObj(DBIndex)
                                vDBField = 15
                                If .IsDBFieldConnected(vDBField) = False Then
                                    If CheckOnly = False Then
                                        RemoveCostDB(DBDesc, True)
                                        vResults = True
                                    End If
                                    DBFound = True
                                    GoTo NextEnergyCostDB
                                End If
                            End With
                        End If
NextEnergyCostDB: 
                    Next i
                End With
            End While
            
            'reset database if more than zero and all are fired
            If mvarNumEnergyCostDBsUsed = 0 Then
                ' The energy list follows the same placeholder rule, again even in CheckOnly mode.
                AddCostDB("%ALL%", True)
            End If
        End If
        
        RemoveDisconnectedDBs = DBFound
        Exit Function
        
ErrHandler: 
        RemoveDisconnectedDBs = False
        
    End Function
	
    'save recent output values so that they can be restored later.
    'used for PFA to save options and restore them during ChangeRegime function
    
    Public Sub SaveRecentOutputToTempVars()
        ' There is one slot per value, so a second save overwrites the first.
        mvarRecentOutputTemperatureStag = OutputTemperatureStag
        mvarRecentOutputPressureStag = OutputPressureStag
    End Sub
	
    'restore recent output values from storage variables.
    'used for PFA during i.e. to get back to steady state
    'values after completing an i.e. completely.
    
    Public Sub LoadRecentOutputFromTempVars()
        OutputTemperatureStag = mvarRecentOutputTemperatureStag
        OutputPressureStag = mvarRecentOutputPressureStag
    End Sub
End Class
