' Classifies the pipe's elevation profile, resolves which pipe supplies its link data, keeps its
' cost and cost-database lists, and guards access to per-pipe state. SetPipeOrientation reads the
' pipe's end elevations from the junction objects at UpstreamJctIndex and DownstreamJctIndex, plus
' the stored segment end elevations, and sets PipeOrientation and, for a single segment, the
' angle, sine and cosine. Most indexed properties are 1-based and checked against a count field;
' out-of-range reads return the type's default and out-of-range writes are dropped. Several
' setters recalculate area, duct size, wavespeed, sine or elevations only when the value changes
' and units are present. The two cost amount arrays keep slot 0 as a sum that each amount setter
' rebuilds.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Friend Class Pipe_Cls

#Region "Routines"

    ''' <summary>
    ''' Sets PipeOrientation to horizontal, vertical, angled or mixed by comparing each length
    ''' segment's start and end elevations, and its rise with its length. A single-segment pipe also
    ''' gets PipeAngle, PipeSineValue and PipeCosineValue here. In the multi-segment path only
    ''' PipeOrientation is assigned, and the angle, sine and cosine keep their earlier values.
    ''' </summary>
    Friend Sub SetPipeOrientation()

        'This routine sets the Orientation for the current Pipe based on pipe elevations
        Dim ZeroElev As Double
        Dim DeltaElev As Single
        Dim BegElev As Single
        Dim EndElev As Single
        Dim i As Integer

        ' The handler is installed only in EXE_Mode; otherwise no handler is set and a runtime
        ' error here reaches the caller.
        If EXE_Mode Then On Error GoTo ErrHandler

        ' A zero junction index means an end is not connected, so there are no end elevations to
        ' read and the orientation is left unchanged.
        If UpstreamJctIndex = 0 Or DownstreamJctIndex = 0 Then Exit Sub

        'Criteria for Pipe Elevation Designations
        '----------------------------------------
        'Horizontal - Lengths with all elevs constant and elev heads equal
        'Vertical - Lengths with all elevs constant and elev heads different
        'Angled - all angled lengths - elevs constant and different
        'Mixed - mixed combinations of above - elevs constant and different

        If mvarNumLengthSegments = 1 Then
            ' Both end elevations come from the junctions, looked up by this pipe's number, not
            ' from the pipe's own BeginElevation.
            BegElev = JctObj(UpstreamJctIndex).PipeElevationFeet(mvarNumber)
            EndElev = JctObj(DownstreamJctIndex).PipeElevationFeet(mvarNumber)
            ZeroElev = 0.99999
            ' Ends at nearly the same elevation make the pipe horizontal, with angle 0, sine 0 and
            ' cosine 1.
            If NearRealNumbers(BegElev, EndElev, ZeroElev) Then
                PipeOrientation = pipeorientationEnum.pipeorientationHorizontal
                PipeAngle = 0
                PipeSineValue = 0
                PipeCosineValue = 1
            Else
                DeltaElev = Abs(BegElev - EndElev)
                ZeroElev = 0.99999
                ' The rise is nearly the full segment length, so the pipe runs straight up or
                ' down. Example: begin 100 ft, end 90 ft, length 10 ft gives DeltaElev 10, angle
                ' 90 * Sign(-10) = -90 and sine -1.
                If NearRealNumbers(DeltaElev, mvarLengthSegmentLengthFeet(1), ZeroElev) Then
                    PipeOrientation = pipeorientationEnum.pipeorientationVertical
                    PipeAngle = 90 * Sign(EndElev - BegElev)
                    PipeSineValue = 1 * Sign(EndElev - BegElev)
                    PipeCosineValue = 0
                Else
                    PipeOrientation = pipeorientationEnum.pipeorientationAngled
                    ' GetPipeAngleValues fills the angle, sine and cosine for segment 1 through
                    ' its output arguments.
                    GetPipeAngleValues(1, PipeAngle, PipeSineValue, PipeCosineValue)
                    ' An angled result whose sine comes back at exactly plus or minus 1 is
                    ' reclassified as vertical, so the orientation agrees with the computed sine.
                    If Abs(PipeSineValue) = 1 Then
                        PipeOrientation = pipeorientationEnum.pipeorientationVertical
                    End If
                End If
            End If
        Else
            ' Segment i starts where segment i-1 ends. The first segment starts at the upstream
            ' junction elevation, and the last segment ends at the downstream junction elevation.
            For i = 1 To mvarNumLengthSegments
                'Get Elevs
                If i = 1 Then
                    BegElev = JctObj(UpstreamJctIndex).PipeElevationFeet(mvarNumber)
                    EndElev = mvarLengthSegmentEndElevFeet(i)
                ElseIf i = mvarNumLengthSegments Then
                    BegElev = mvarLengthSegmentEndElevFeet(i - 1)
                    EndElev = JctObj(DownstreamJctIndex).PipeElevationFeet(mvarNumber)
                Else
                    BegElev = mvarLengthSegmentEndElevFeet(i - 1)
                    EndElev = mvarLengthSegmentEndElevFeet(i)
                End If

                ZeroElev = 0.99999
                ' Segment 1 sets the starting category. Each later segment keeps that category
                ' only if it is of the same kind, so the previous segment's result is carried in
                ' PipeOrientation itself.
                If NearRealNumbers(BegElev, EndElev, ZeroElev) And (PipeOrientation = pipeorientationEnum.pipeorientationHorizontal Or i = 1) Then
                    PipeOrientation = pipeorientationEnum.pipeorientationHorizontal
                Else
                    DeltaElev = Abs(BegElev - EndElev)
                    ZeroElev = 0.99999
                    ' Example: with segments horizontal, horizontal, vertical, the third segment
                    ' matches the vertical test but PipeOrientation is still Horizontal and i is
                    ' not 1, so it falls through to Mixed.
                    If NearRealNumbers(DeltaElev, mvarLengthSegmentLengthFeet(i), ZeroElev) And (PipeOrientation = pipeorientationEnum.pipeorientationVertical Or i = 1) Then
                        PipeOrientation = pipeorientationEnum.pipeorientationVertical
                    ElseIf PipeOrientation = pipeorientationEnum.pipeorientationAngled Or i = 1 Then
                        PipeOrientation = pipeorientationEnum.pipeorientationAngled
                    Else
                        PipeOrientation = pipeorientationEnum.pipeorientationMixed
                    End If
                End If
                ' Mixed is final, so the loop stops at the first segment that breaks the pattern.
                If PipeOrientation = pipeorientationEnum.pipeorientationMixed Then Exit Sub
            Next i
        End If

        Exit Sub

ErrHandler:
        PrintErrorMessage("Pipe_SetPipeOrientation")
        Exit Sub

    End Sub

    ''' <summary>
    ''' Location 1 returns the inlet temperature. Any other value, including 0 or 3, returns the
    ''' outlet temperature.
    ''' </summary>
    Friend ReadOnly Property OutputPipeTemperature(Location As Integer) As Double
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Location = 1 Then
                OutputPipeTemperature = mvarPipeTempInlet
            Else
                OutputPipeTemperature = mvarPipeTempOutlet
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_OutputPipeTemperature")
            Exit Property

        End Get
    End Property

    ''' <summary>
    ''' Accepts indices 1 through 6 only. An out-of-range read returns 0 and an out-of-range write
    ''' is ignored.
    ''' </summary>
    Friend Property HTResistanceOrder(Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index >= 1 And Index <= 6 Then
                HTResistanceOrder = mvarHTResistanceOrder(Index)
            End If

            Exit Property

ErrHandler:
            ' In EXE_Mode a failed read returns -1 rather than 0, so callers can tell it apart
            ' from an unset order.
            HTResistanceOrder = -1
            PrintErrorMessage("Pipe_HTResistanceOrder")
            Exit Property

        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index >= 1 And Index <= 6 Then
                mvarHTResistanceOrder(Index) = value
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_HTResistanceOrder")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' Two-dimensional access by constraint number and parameter number, each checked against its
    ''' own count.
    ''' </summary>
    Friend Property ContinousConstraintStatus(nConst As Integer, nParam As Integer) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If nConst > 0 And nConst <= mvarNumConstraints And nParam > 0 And nParam <= mvarMaxNumConstParams Then
                ContinousConstraintStatus = mvarContinousConstraintStatus(nConst, nParam)
            Else
                ' Any index outside either bound reads as 0 instead of raising an error.
                ContinousConstraintStatus = 0 'Input or not monitored
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_ContinousConstraintStatus")
            Exit Property

        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error GoTo ErrHandler

            If nConst > 0 And nConst <= mvarNumConstraints And nParam > 0 And nParam <= mvarMaxNumConstParams Then
                mvarContinousConstraintStatus(nConst, nParam) = value
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_ContinousConstraintStatus")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' Returns the junction at the far end from CurrentJctIndex. An index that matches neither end
    ''' returns the upstream junction.
    ''' </summary>
    Friend ReadOnly Property GetOtherJctIndex(CurrentJctIndex As Integer) As Integer
        Get

            If Me.UpstreamJctIndex = CurrentJctIndex Then
                GetOtherJctIndex = Me.DownstreamJctIndex
            Else
                GetOtherJctIndex = Me.UpstreamJctIndex
            End If

        End Get
    End Property

    ''' <summary>
    ''' 1 selects the upstream junction and 2 the downstream. Any other value falls back to
    ''' upstream.
    ''' </summary>
    Friend ReadOnly Property JctIndexAtPipeEnd(EndPoint As Integer) As Integer
        Get

            Select Case EndPoint
                Case 1
                    Return Me.UpstreamJctIndex
                Case 2
                    Return Me.DownstreamJctIndex
            End Select

            Return Me.UpstreamJctIndex

        End Get
    End Property

    ''' <summary>
    ''' Resolves this pipe's link tag to the index of the pipe whose data it ultimately uses,
    ''' following at most two links. For flag value 5 it uses LinkData directly. For flag value 1 it
    ''' looks at the directly linked pipe: if that pipe has its own positive LinkData, that tag is
    ''' used; otherwise the linked pipe's own number is used. The result is -1 when nothing
    ''' resolves.
    ''' </summary>
    Friend ReadOnly Property GetUltimateLinkPipeIndex(Optional AllowLinkBasis As Boolean = False) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            Dim LinkTag, TempPipeIndex, PipeIndex As Integer

            'Returns the pipe index of the LinkData or of the LinkData of this pipes linked (discrete or length dependant links) pipe

            Select Case mvarOptimizeFlag
                Case OptimizeEnum.PipeDifferentLengthsEndsConstantSameMatChapSize '5
                    LinkTag = LinkData
                Case OptimizeEnum.PipeDifferentChapMatSizeBasedOnPipeLink '1
                    LinkTag = LinkData

                    'Get link tag for straight link pipe

                    PipeIndex = PipeIndexFromTag(LinkTag)

                    ' Example under flag 1: pipe A links to B and B links to C, so LinkTag becomes
                    ' C's number and C's index is returned. If B has no positive link, B's index
                    ' is returned.
                    If PipeIndex > 0 Then
                        'based on pipe link
                        If PipeObj(PipeIndex).LinkData > 0 Then

                            'Link to see if has link to another pipe
                            LinkTag = PipeObj(PipeIndex).LinkData

                        Else
                            If PipeObj(PipeIndex).LinkData = -1 Then
                                'pipe is a linked_based pipe
                                LinkTag = PipeObj(PipeIndex).Number
                            Else
                                LinkTag = PipeObj(PipeIndex).Number
                            End If
                        End If
                    Else
                        ' The directly linked tag does not resolve to a pipe, so the chain stops
                        ' and the result will be -1 unless the link-basis case below applies.
                        LinkTag = -1
                    End If
                Case Else 'All other cases do not allow linking data
                    LinkTag = -1
            End Select

            'Return -1 if not found
            If LinkTag > 0 Then
                ' A positive tag can still point to a pipe number that is no longer present, which
                ' is why the index is checked again.
                TempPipeIndex = PipeIndexFromTag(LinkTag)
                If TempPipeIndex > 0 Then
                    GetUltimateLinkPipeIndex = TempPipeIndex
                Else
                    GetUltimateLinkPipeIndex = -1
                End If
            Else
                ' With AllowLinkBasis set, a pipe whose own LinkData is -1 returns its own index
                ' instead of -1.
                If AllowLinkBasis And LinkData = -1 Then
                    GetUltimateLinkPipeIndex = PipeIndexFromTag(mvarNumber)
                Else
                    GetUltimateLinkPipeIndex = -1
                End If
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_GetUltimateLinkPipeIndex")
            'Return -1 if error
            GetUltimateLinkPipeIndex = -1
            Exit Property

        End Get
    End Property

    ''' <summary>
    ''' True for the same two optimize flags that GetUltimateLinkPipeIndex follows. For every other
    ''' flag that property returns -1, unless the link-basis case applies.
    ''' </summary>
    Friend ReadOnly Property IsPipeDiscreteOrDependent() As Boolean
        Get
            Select Case mvarOptimizeFlag
                Case OptimizeEnum.PipeDifferentChapMatSizeBasedOnPipeLink, OptimizeEnum.PipeDifferentLengthsEndsConstantSameMatChapSize
                    IsPipeDiscreteOrDependent = True
                Case Else
                    IsPipeDiscreteOrDependent = False
            End Select
        End Get
    End Property

    Friend Property LinkData() As Integer
        Get
            LinkData = mvarLinkData
        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error GoTo ErrHandler

            Dim TempPipeIndex As Integer

            ' Assigning the same link returns early, so the synchronization below runs only on a
            ' real change.
            If mvarLinkData = value Then Exit Property

            mvarLinkData = value

            ' Synchronization with the linked pipe happens only when automated sizing is in use
            ' and this is not a temporary object.
            If IsAutomatedSizingUsedAny() Then

                If ThisIsATempObj Then Exit Property

                If mvarLinkData > 0 Then

                    'do not update material and size (keep synchronized as an automation aide) unless current range
                    TempPipeIndex = PipeIndexFromTag(mvarLinkData)
                    If TempPipeIndex > 0 Then
                        ' The range name is copied first, so MSTInRangeSet tests the current
                        ' material, size and type against the linked pipe's range. Those three are
                        ' replaced with the linked pipe's values only when they fall outside that
                        ' range.
                        If mvarPipeSizeRangeName <> PipeObj(TempPipeIndex).PipeSizeRangeName Then
                            With PipeObj(TempPipeIndex)
                                mvarPipeSizeRangeName = .PipeSizeRangeName
                                'check
                                If Not MSTInRangeSet(Material, Size, MaterialType, mvarPipeSizeRangeName) Then
                                    Material = .Material
                                    Size = .Size
                                    MaterialType = .MaterialType
                                End If
                            End With
                        End If
                    End If

                End If
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_Number_Set")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' The description is stored as a tab-separated list of names. The getter returns it with each
    ''' tab shown as ", ". An index outside 1 to mvarNumCostTypeAmounts returns Nothing.
    ''' </summary>
    Friend Property CostTypeDBDesc(Index As Integer) As String
        Get

            'unit if cost db is used for cost type (cords etc)

            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumCostTypeAmounts Then CostTypeDBDesc = ReplaceStringWithString(mvarCostTypeDBDesc(Index), vbTab, ", ", False)

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_CostTypeDBDesc")
            Exit Property

        End Get
        Set(value As String)

            'unit if cost db is used for cost type (cords etc)

            If EXE_Mode Then On Error GoTo ErrHandler

            Dim TempLen, j As Integer
            Dim Exists As Boolean
            Dim TempStr As String
            Dim TempID As Integer

            ' Adds value to the stored list only if it is not already there. Example: stored "A"
            ' and set "B" gives "A" & vbTab & "B", read back as "A, B". Setting "A" again leaves
            ' the list unchanged.
            If Index > 0 And Index <= mvarNumCostTypeAmounts Then

                j = 0
                TempLen = mvarCostTypeDBDesc(Index).Length
                Exists = False
                ' The scan reads the existing tab-separated entries through GetStringData starting
                ' at position j. It stops when an entry equals value or when j is no longer below
                ' the stored length.
                While Exists = False And j < TempLen
                    GetStringData(mvarCostTypeDBDesc(Index), j, sepTypeEnum.sepTypeTab, TempStr, TempID, True)
                    If TempStr = value Then Exists = True
                End While

                'if the string data is not already there
                If Not Exists Then

                    'add first piece of data
                    If TempLen = 0 Then
                        ' The first entry is stored without a separator, so the list never starts
                        ' with a tab.
                        mvarCostTypeDBDesc(Index) = value
                    Else
                        'follow names with tabs
                        mvarCostTypeDBDesc(Index) = mvarCostTypeDBDesc(Index) & vbTab & value
                    End If

                End If

            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_CostTypeDBDesc")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' Same tab-separated list handling as CostTypeDBDesc, applied to the added-loss cost entries
    ''' and checked against mvarNumAddLossCostTypeAmounts.
    ''' </summary>
    Friend Property AddLossCostTypeDBDesc(Index As Integer) As String
        Get

            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumAddLossCostTypeAmounts Then AddLossCostTypeDBDesc = ReplaceStringWithString(mvarAddLossCostTypeDBDesc(Index), vbTab, ", ", False)

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_AddLossCostTypeDBDesc")
            Exit Property

        End Get
        Set(value As String)

            If EXE_Mode Then On Error GoTo ErrHandler

            Dim TempLen, j As Integer
            Dim Exists As Boolean
            Dim TempStr As String
            Dim TempID As Integer

            If Index > 0 And Index <= mvarNumAddLossCostTypeAmounts Then

                j = 0
                TempLen = mvarAddLossCostTypeDBDesc(Index).Length
                Exists = False
                While Exists = False And j < TempLen
                    GetStringData(mvarAddLossCostTypeDBDesc(Index), j, sepTypeEnum.sepTypeTab, TempStr, TempID, True)
                    If TempStr = value Then Exists = True
                End While

                'if the string data is not already there
                If Not Exists Then

                    'add first piece of data
                    If TempLen = 0 Then
                        mvarAddLossCostTypeDBDesc(Index) = value
                    Else
                        'follow names with tabs
                        mvarAddLossCostTypeDBDesc(Index) = mvarAddLossCostTypeDBDesc(Index) & vbTab & value
                    End If

                End If

            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_AddLossCostTypeDBDesc")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' Chooses the pipe or the added-loss cost list by object type. Any other type returns 0.
    ''' </summary>
    Friend ReadOnly Property NumCostTypeAmounts(Optional LocalPipeCostType As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe) As Integer
        Get

            NumCostTypeAmounts = 0

            Select Case LocalPipeCostType
                Case ComponentData.objtypesEnum.objtypePipe
                    NumCostTypeAmounts = mvarNumCostTypeAmounts
                Case ComponentData.objtypesEnum.objtypeAddLoss
                    NumCostTypeAmounts = mvarNumAddLossCostTypeAmounts
            End Select

        End Get
    End Property

    Friend ReadOnly Property NumCostDBsUsed() As Integer
        Get
            Return mvarNumCostDBsUsed
        End Get
    End Property

    Friend ReadOnly Property NumCostMults() As Integer
        Get
            Return mvarNumCostMults
        End Get
    End Property
    Friend Property Losses() As Single
        Get
            Losses = mvarLosses
        End Get
        Set(value As Single)
            mvarLosses = value
        End Set
    End Property

    Friend Property AddLossCostType(Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumAddLossCostTypeAmounts Then AddLossCostType = mvarAddLossCostType(Index)

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_AddLossCostType")
            Exit Property

        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumAddLossCostTypeAmounts Then mvarAddLossCostType(Index) = value

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_AddLossCostType")
            Exit Property

        End Set
    End Property

    Friend Property CostType(Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumCostTypeAmounts Then
                CostType = mvarCostType(Index)
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_CostType_Get")
            Exit Property

        End Get
        Set(value As Integer)

            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumCostTypeAmounts Then
                mvarCostType(Index) = value
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_CostType_Set")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' Scans the chosen list for the first slot whose cost type equals LocalCostType and returns
    ''' the amount in that slot. It returns 0 when there is no match or when the object type is
    ''' neither pipe nor added loss.
    ''' </summary>
    Friend ReadOnly Property GetCostForType(LocalCostType As optobjCostTypeEnum, Optional LocalPipeCostType As ComponentData.objtypesEnum = ComponentData.objtypesEnum.objtypePipe) As Single
        'Use this property function to quickly lookup the cost amount for the specified cost type given a cost type..for example, if a pipe cost type is boring cost, pump station cost type is pump construction cost and connecting pipes are flexible hose, this function would return just the cost amount associated with the boring cost or the pump cost depending on the parameters passed to it
        Get

            If EXE_Mode Then On Error GoTo ErrHandler

            Dim i As Integer

            GetCostForType = 0

            'Select the cost component collection
            Select Case LocalPipeCostType
                Case ComponentData.objtypesEnum.objtypePipe
                    For i = 1 To mvarNumCostTypeAmounts
                        If mvarCostType(i) = LocalCostType Then
                            GetCostForType = mvarCostTypeAmount(i)
                            Exit For
                        End If
                    Next
                Case ComponentData.objtypesEnum.objtypeAddLoss
                    For i = 1 To mvarNumAddLossCostTypeAmounts
                        If mvarAddLossCostType(i) = LocalCostType Then
                            GetCostForType = mvarAddLossCostTypeAmount(i)
                            Exit For
                        End If
                    Next
            End Select

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_GetCostForType")
            Exit Property

        End Get
    End Property

    Friend Property PipeLossString() As String
        Get
            PipeLossString = mvarPipeLossString
        End Get
        Set(value As String)
            'special call must update any added loss object K value based on other
            'input parameters like velocity etc
            mvarPipeLossString = value
            ' The string is parsed into the added-loss object before UpdateAdditionalLossK runs,
            ' so the K update works from the new fittings.
            mvarAddLossObj.ParseLossString(mvarPipeLossString, False)
            UpdateAdditionalLossK(diaChangeEnum.diaInput)
        End Set
    End Property

    Friend Property PartialFullPct() As Single
        Get

            PartialFullPct = mvarPartialFullPct

            Exit Property

        End Get
        Set(value As Single)

            ' A negative percentage turns partial-full support off for this pipe. Zero or any
            ' positive value turns it on.
            mvarPartialFullPct = value
            If mvarPartialFullPct >= 0 Then
                SupportsPartiallyFull = True
            Else
                SupportsPartiallyFull = False
            End If
            ' CheckPipesSupportPartiallyFull is called only when this pipe's flag differs from
            ' PipesSupportPartiallyFull.
            If SupportsPartiallyFull <> PipesSupportPartiallyFull Then CheckPipesSupportPartiallyFull()

        End Set
    End Property

    Friend ReadOnly Property AddLossObj() As PipeFittingLoss
        Get
            AddLossObj = mvarAddLossObj
        End Get
    End Property

    ''' <summary>
    ''' Unlike the LinkData setter, this setter does not test or change material, size or type
    ''' against the new range.
    ''' </summary>
    Friend Property PipeSizeRangeName() As String
        Get
            PipeSizeRangeName = mvarPipeSizeRangeName
        End Get
        Set(value As String)
            'set this range for individual pipes whether automation is used or not
            If mvarPipeSizeRangeName <> value Then
                mvarPipeSizeRangeName = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Index 0 holds the sum of the amounts, so this getter accepts 0 through
    ''' mvarNumCostTypeAmounts. It returns 0 when the amount array has not been allocated.
    ''' </summary>
    Friend Property CostTypeAmount(Index As Integer) As Double
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If IsNothing(mvarCostTypeAmount) Then Exit Property
            If Index >= 0 And Index <= mvarNumCostTypeAmounts Then
                CostTypeAmount = mvarCostTypeAmount(Index)
            End If

            'Zero is sum
            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_CostTypeAmount")
            Exit Property

        End Get
        Set(value As Double)

            If EXE_Mode Then On Error GoTo ErrHandler

            Dim i As Integer

            ' The setter does not store anything at index 0, but it still rebuilds the sum, so
            ' setting index 0 only recalculates slot 0.
            If Index > 0 And Index <= mvarNumCostTypeAmounts Then
                mvarCostTypeAmount(Index) = value
            End If

            'Zero is sum of all cost types 2/11/02
            mvarCostTypeAmount(0) = 0.0#

            ' Only amounts greater than GetSpecialOutputFlags(0, True) are added, so values at or
            ' below that flag stay out of the sum. Example: 100, 50 and one flagged value give a
            ' sum of 150.
            For i = 1 To mvarNumCostTypeAmounts
                If mvarCostTypeAmount(i) > GetSpecialOutputFlags(0, True) Then
                    mvarCostTypeAmount(0) = mvarCostTypeAmount(0) + mvarCostTypeAmount(i)
                End If
            Next

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_CostTypeAmount")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' This getter accepts only 1 to mvarNumAddLossCostTypeAmounts, so it returns 0 for the sum
    ''' slot at index 0.
    ''' </summary>
    Friend Property AddLossCostTypeAmount(Index As Integer) As Double
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumAddLossCostTypeAmounts Then
                AddLossCostTypeAmount = mvarAddLossCostTypeAmount(Index)
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_AddLossCostTypeAmount")
            Exit Property

        End Get
        Set(value As Double)

            If EXE_Mode Then On Error GoTo ErrHandler

            Dim i As Integer

            If Index > 0 And Index <= mvarNumAddLossCostTypeAmounts Then
                mvarAddLossCostTypeAmount(Index) = value
            End If

            'Zero is sum of all cost types 2/11/02
            mvarAddLossCostTypeAmount(0) = 0.0#

            ' The added-loss sum in slot 0 is rebuilt in the same way, leaving out amounts at or
            ' below the special output flag.
            For i = 1 To mvarNumAddLossCostTypeAmounts
                If mvarAddLossCostTypeAmount(i) > GetSpecialOutputFlags(0, True) Then
                    mvarAddLossCostTypeAmount(0) = mvarAddLossCostTypeAmount(0) + mvarAddLossCostTypeAmount(i)
                End If
            Next

            Exit Property

ErrHandler:
            PrintErrorMessage("Jct_AddLossCostTypeAmount")
            Exit Property

        End Set
    End Property

    ''' <summary>
    ''' Returns the 1-based index of the first constraint whose name matches exactly, or 0 when none
    ''' matches.
    ''' </summary>
    Friend ReadOnly Property GetConstraintIndexForPipe(ConstraintName As String) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            Dim i As Integer

            'Find the constraint index given the constraint name
            GetConstraintIndexForPipe = 0
            For i = 1 To mvarNumConstraints
                If mvarConstraintName(i) = ConstraintName Then
                    GetConstraintIndexForPipe = i
                    Exit For
                End If
            Next

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_GetConstraintIndexForPipe")
            Exit Property

        End Get
    End Property

    Friend ReadOnly Property AbsoluteLabelX_VR() As Single
        Get
            ' The label offset is stored relative to the pipe center. An offset at or below
            ' -999990 is treated as unset, and the center itself is returned.
            If VRLabelX > -999990 Then AbsoluteLabelX_VR = VRLabelX + XCenter Else AbsoluteLabelX_VR = XCenter
        End Get

    End Property
    Friend ReadOnly Property AbsoluteLabelY_VR() As Single
        Get
            If VRLabelY > -999990 Then AbsoluteLabelY_VR = VRLabelY + YCenter Else AbsoluteLabelY_VR = YCenter
        End Get
    End Property

    Friend ReadOnly Property AbsoluteLabelX() As Single
        Get
            ' No unset check is made here: the offset is always added to the center.
            AbsoluteLabelX = LabelX + XCenter
        End Get

    End Property

    Friend ReadOnly Property AbsoluteLabelY() As Single
        Get
            AbsoluteLabelY = LabelY + YCenter
        End Get
    End Property

    Friend Property bulkMod() As Single
        Get
            Return mvarbulkMod
        End Get
        Set(value As Single)
            ' Wavespeed is recalculated only when the bulk modulus actually changes.
            If mvarbulkMod <> value Then
                mvarbulkMod = value
                UpdateWavespeed()
            End If
        End Set
    End Property

    Friend Property Geometry() As Integer
        Get
            Geometry = mvarGeometry
        End Get
        Set(value As Integer)
            If EXE_Mode Then On Error GoTo ErrHandler

            ' A geometry change recomputes the flow area from the input dimensions.
            If mvarGeometry <> value Then
                mvarGeometry = value
                CalcPipeArea(diaChangeEnum.diaInput, False) '8-8-02
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_Geometry")
            Exit Property

        End Set
    End Property

    Friend ReadOnly Property MDParam(Index As Integer) As Integer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumMDParameters Then
                MDParam = mvarMDParameters(Index)
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_MDParam")
            Exit Property

        End Get
    End Property

    Friend Property NonCylinderDimension1() As Single
        Get
            NonCylinderDimension1 = mvarNonCylinderDimension1
        End Get
        Set(value As Single)
            If mvarNonCylinderDimension1 <> value Then
                ' Zero or negative values are stored as 0. The change test runs on the raw value,
                ' so setting -5 when 0 is stored still triggers a recalculation.
                If value > 0 Then mvarNonCylinderDimension1 = value Else mvarNonCylinderDimension1 = 0.0#
                ' Nothing is recalculated until units are set. A rectangular tunnel goes through
                ' DuctSizeChange, and every other geometry recomputes the area.
                If UnitsExist(mvarNonCylinderDimension1Units) Then
                    Select Case Geometry
                        Case GeometryEnum.geoTunnelRect
                            DuctSizeChange()
                        Case Else
                            CalcPipeArea(diaChangeEnum.diaInput, False) '8-8-02
                    End Select
                End If
            End If
        End Set
    End Property

    Friend Property NonCylinderDimension2() As Single
        Get
            NonCylinderDimension2 = mvarNonCylinderDimension2
        End Get
        Set(value As Single)
            If mvarNonCylinderDimension2 <> value Then
                ' Same clamping and recalculation rules as NonCylinderDimension1.
                If value > 0 Then mvarNonCylinderDimension2 = value Else mvarNonCylinderDimension2 = 0.0#
                If UnitsExist(mvarNonCylinderDimension2Units) Then
                    Select Case Geometry
                        Case GeometryEnum.geoTunnelRect
                            DuctSizeChange()
                        Case Else
                            CalcPipeArea(diaChangeEnum.diaInput, False) '8-8-02
                    End Select
                End If
            End If
        End Set
    End Property

    Friend Property NonCylinderDimension1Units() As String
        Get
            NonCylinderDimension1Units = mvarNonCylinderDimension1Units
        End Get
        Set(value As String)

            ' A new units string sends the pipe through the same recalculation path as a dimension
            ' change, once the units are recognized.
            If mvarNonCylinderDimension1Units <> value Then
                mvarNonCylinderDimension1Units = value
                If UnitsExist(mvarNonCylinderDimension1Units) Then
                    Select Case Geometry
                        Case GeometryEnum.geoTunnelRect
                            DuctSizeChange()
                        Case Else
                            CalcPipeArea(diaChangeEnum.diaInput, False) '8-8-02
                    End Select
                End If
            End If
        End Set
    End Property

    Friend Property NonCylinderDimension2Units() As String
        Get
            NonCylinderDimension2Units = mvarNonCylinderDimension2Units
        End Get
        Set(value As String)
            ' Same handling as NonCylinderDimension1Units, for the second dimension.
            If mvarNonCylinderDimension2Units <> value Then
                mvarNonCylinderDimension2Units = value
                If UnitsExist(mvarNonCylinderDimension2Units) Then
                    Select Case Geometry
                        Case GeometryEnum.geoTunnelRect
                            DuctSizeChange()
                        Case Else
                            CalcPipeArea(diaChangeEnum.diaInput, False) '8-8-02
                    End Select
                End If
            End If
        End Set
    End Property

    Friend ReadOnly Property NumMDParams() As Integer
        Get
            NumMDParams = mvarNumMDParameters
        End Get
    End Property

    Friend Property PipeHeatFlux() As Single
        Get
            PipeHeatFlux = mvarPipeHeatFlux
        End Get
        Set(value As Single)
            mvarPipeHeatFlux = value
        End Set
    End Property

    Friend ReadOnly Property PipeHeatFluxWithConvection() As Single
        Get
            PipeHeatFluxWithConvection = mvarPipeHeatFluxWithConvection
        End Get
    End Property

    Friend Property PipeHeatRate() As Single
        Get
            PipeHeatRate = mvarPipeHeatRate
        End Get
        Set(value As Single)
            mvarPipeHeatRate = value
        End Set
    End Property

    Friend Property PipeWallHT() As PipeHeatTransfer
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            PipeWallHT = mvarPipeWallHT

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_PipeWallHT")
            Exit Property

        End Get
        Set(value As PipeHeatTransfer)
            If EXE_Mode Then On Error GoTo ErrHandler

            mvarPipeWallHT = value

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_PipeWallHT")
            Exit Property

        End Set
    End Property

    Friend Property SpecialCondition() As Integer
        Get
            SpecialCondition = mvarSpecialCondition
        End Get
        Set(value As Integer)
            ' SpecialConditionSolver is kept equal to this value on every assignment.
            mvarSpecialCondition = value
            SpecialConditionSolver = mvarSpecialCondition
        End Set
    End Property

    Friend Property ThicknessUnits() As String
        Get

            ThicknessUnits = mvarThicknessUnits

        End Get
        Set(value As String)
            Dim i As Integer

            ' The units are copied to heat-transfer resistance layers 2 through 5 only; layers 1
            ' and 6 keep their own units.
            mvarThicknessUnits = value
            For i = 2 To 5
                mvarHTResistance(i).ThicknessUnits = mvarThicknessUnits
            Next i
        End Set
    End Property

    Friend Property TransientOutputSectionsUser(Index As Integer) As Integer
        Get
            ' Valid values run from 0 to NSections; anything else reads as -1. Example with
            ' NSections 10: a stored 12 or -3 both read as -1.
            If mvarTransientOutputSectionsUser(Index) >= 0 AndAlso mvarTransientOutputSectionsUser(Index) <= NSections Then TransientOutputSectionsUser = mvarTransientOutputSectionsUser(Index) Else TransientOutputSectionsUser = -1
        End Get
        Set(value As Integer)
            mvarTransientOutputSectionsUser(Index) = value
            ' Values above NSections are stored as -1. Negative values are stored as given but
            ' still read back as -1.
            If mvarTransientOutputSectionsUser(Index) > NSections Then mvarTransientOutputSectionsUser(Index) = -1
        End Set
    End Property

    Friend Property BeginElevation() As Single
        Get
            BeginElevation = mvarBeginElevation
        End Get
        Set(value As Single)

            ' The value is kept in user units. The feet value and the pipe sine are recalculated
            ' only when the value changes and the elevation units are recognized; otherwise the
            ' feet value stays as it was.
            If value <> mvarBeginElevation Then
                mvarBeginElevation = value
                If UnitsExist(mvarElevationUnits) Then
                    mvarBeginElevationFeet = Convert_To_Feet(mvarElevationUnits) * mvarBeginElevation
                    CalcSinePipe()
                End If
            End If

        End Set
    End Property

    Friend ReadOnly Property BeginElevFeet() As Single
        Get
            BeginElevFeet = mvarBeginElevationFeet
        End Get
    End Property

    Friend ReadOnly Property GetNumErrorArray() As Integer
        Get
            GetNumErrorArray = mvarNumErrorArray
        End Get
    End Property

    Friend ReadOnly Property GetErrorArray(Index As Integer) As String
        Get
            If Index > 0 And Index <= mvarNumErrorArray Then GetErrorArray = mvarErrorArray(Index)
        End Get
    End Property

    Friend Property ElevationUnits() As String
        Get
            ElevationUnits = mvarElevationUnits
        End Get
        Set(value As String)
            If ElevationUnits <> value Then
                ' An empty string is stored as "None". Because the comparison uses the raw value,
                ' setting "" when "None" is stored still triggers SetPipeElevs.
                If value <> "" Then mvarElevationUnits = value Else mvarElevationUnits = "None"

                'set the elev values to that of the units
                SetPipeElevs()
            End If
        End Set
    End Property

    Friend ReadOnly Property NumLengthSegments() As Integer
        Get
            NumLengthSegments = mvarNumLengthSegments
        End Get
    End Property

    ''' <summary>
    ''' Segment indices are 1-based up to mvarNumLengthSegments. An out-of-range read returns 0 and
    ''' an out-of-range write is ignored.
    ''' </summary>
    Friend Property LengthSegmentLength(Index As Integer) As Single
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumLengthSegments Then
                LengthSegmentLength = mvarLengthSegmentLength(Index)
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_LengthSegmentLength")
            Exit Property

        End Get
        Set(value As Single)
            If Index > 0 And Index <= mvarNumLengthSegments Then mvarLengthSegmentLength(Index) = value

            Exit Property

        End Set
    End Property

    Friend ReadOnly Property LengthSegmentEndElev(Index As Integer) As Single
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumLengthSegments Then
                LengthSegmentEndElev = mvarLengthSegmentEndElev(Index)
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_LengthSegmentEndElev")
            Exit Property

        End Get
    End Property

    Friend ReadOnly Property LengthSegmentEndElevFeet(Index As Integer) As Single
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            ' Index 0 returns the pipe's begin elevation, so the start of segment i can always be
            ' read at index i-1.
            If Index > 0 And Index <= mvarNumLengthSegments Then
                LengthSegmentEndElevFeet = mvarLengthSegmentEndElevFeet(Index)
            ElseIf Index = 0 Then
                'This represents the pipe begin elevation in feet
                LengthSegmentEndElevFeet = BeginElevFeet
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_LengthSegmentEndElevFeet")
            Exit Property

        End Get
    End Property

    Friend Property LengthSegmentLengthFeet(Index As Integer) As Single
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            If Index > 0 And Index <= mvarNumLengthSegments Then
                LengthSegmentLengthFeet = mvarLengthSegmentLengthFeet(Index)
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_LengthSegmentLengthFeet")
            Exit Property

        End Get
        Set(value As Single)
            ' Only the feet array is written, so the user-unit length from LengthSegmentLength is
            ' not changed here.
            If Index > 0 And Index <= mvarNumLengthSegments Then mvarLengthSegmentLengthFeet(Index) = value

            Exit Property

        End Set
    End Property

    Friend ReadOnly Property LengthTotal() As Single
        Get
            If EXE_Mode Then On Error GoTo ErrHandler

            ' Returns 0 until the length units are recognized, even if mvarLengthTotal already
            ' holds a value.
            If UnitsExist(mvarLengthUnits) Then
                LengthTotal = mvarLengthTotal
            Else
                'no total length yet
            End If

            Exit Property

ErrHandler:
            PrintErrorMessage("Pipe_LengthTotal")
            Exit Property

        End Get
    End Property

#End Region

End Class
