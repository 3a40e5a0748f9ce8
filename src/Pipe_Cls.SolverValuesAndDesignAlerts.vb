' Moves values between a pipe's user-entered properties and the solver-side copies used for GSC,
' keeps the pipe's design-alert set assignments, reads archived cost results back in, and derives
' quantities such as wetted perimeter and total equivalent length. TransferXTSAndGSCValuesToSolver
' writes a value into a solver field (DesignFactorSolver, ScalingFactorSolver, epsSolver or the
' row 3 insulation thickness). GetSolverValueInUserUnits reads that field back in user units and
' falls back to the input value when the solver value is out of range. TransferSolverValuesToUser
' uses it to overwrite user fields, saving the originals so that a second call with ResetFlag
' restores them. Design-alert IDs and versions sit in two parallel 1-based arrays sized by
' NumDesignAlerts, which the add, remove and clear routines keep in step.
Partial Friend Class Pipe_Cls
    ''' <summary>
    ''' Rebuilds this pipe as a junction connector in a fixed order. The data are copied through a
    ''' temporary pipe, and the pipe is then left with exactly one length segment whose end
    ''' elevations come from the junctions. It is fixed at one section, with sectioning and
    ''' transient output switched off. Defined is read before the copies and written back after
    ''' them, so any value the copies put into Defined never survives the call.
    ''' </summary>
    Friend Sub SetPipeAsJunctionConnector() 'Change this pipe to have the jct connector section properties

        'set Defined flag before copying over from jct record because jct may not be defined
        Dim priorDefined As Boolean = Me.Defined

        'set NoSnap and jct connector tolerance values
        Dim tempPipe As New Pipe_Cls
        ' NoSnap is placed on the temporary pipe before CopyMeFromMST runs, so the setting is
        ' already present when that copy fills the rest of the temporary pipe.
        tempPipe.NoSnap = Me.NoSnap

        With tempPipe
            .CopyMeFromMST(Me, False)
        End With
        ' The filled temporary pipe is copied back into this pipe with mode argument 5. Anything
        ' this copy writes is replaced by the later steps, which is why Defined, the segments and
        ' the roughness type are all set after it.
        Me.CopyMeFrom(tempPipe, 5)

        'This routine expects pipe id and roughness to be set.
        Me.isJctConnector = True

        'restore the defined flag
        Me.Defined = priorDefined

        'add a length segment and set to jct elevations
        Me.ClearAllLengthSegments()
        Dim Length As Single = 0
        Dim L_factor As Single = 0
        ' ClearAllLengthSegments runs first, so this call leaves a single segment with length and
        ' length factor both zero. SetEndElevationsToJcts is called only once that segment exists.
        Call Me.AddLengthSegment(Length, L_factor)
        Me.SetEndElevationsToJcts()

        ' Roughness type 7 matches none of the roughness cases in the solver-value methods below.
        ' Transfers to and from the solver therefore leave this pipe's roughness fields alone, and
        ' GetSolverValueInUserUnits returns 0 for its roughness.
        Me.RoughnessType = 7

        Me.NSections = 1
        Me.IncludeInSectioning = False
        Me.TransientOutputType = 0
    End Sub
    ''' <summary>
    ''' The option list is built on the first read and cached in mvarSpecialConditionOptions, and
    ''' every later read returns that same dictionary. The application-number test is therefore made
    ''' only once. When the number is 9 or 20, the cached dictionary stays empty and has no None or
    ''' Closed entries.
    ''' </summary>
    Public ReadOnly Property SpecialConditionOptions() As Dictionary(Of SpecCondEnum, String)
        Get
            If mvarSpecialConditionOptions Is Nothing Then
                mvarSpecialConditionOptions = New Dictionary(Of SpecCondEnum, String)
                If (Not (Common_Mod.GetAppNumber("") = 9 OrElse Common_Mod.GetAppNumber("") = 20)) Then
                    'Hide None and Closed options for now (return them three release cycles later - PBI 4471)
                    mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_NONE, "None")
                    mvarSpecialConditionOptions.Add(SpecCondEnum.SPECIAL_CLOSED, "Closed")
                End If
            End If
            Return mvarSpecialConditionOptions
        End Get
    End Property
    'set isJctConnector true if the library is assuming this is a jct-jct connector pipe

    'The following equiv length section keeps track of the nature and quantity of equivalent fittings


    '---------------------------------------------
    'DDC Items
    '---------------------------------------------
    'Temporary variables for solver values
    '

    Friend Sub UnarchiveCostOutput(ByRef ArchiveString As String)
        ' Reads cost results out of ArchiveString field by field. iPos starts at 1 and is handed
        ' to every read as the position to continue from, so the reads must follow the exact field
        ' order in which the archive was written. In EXE_Mode a failing read does not stop
        ' parsing; execution goes on with the next statement.
        If EXE_Mode Then On Error Resume Next
        Dim Index As Integer

        Dim iTag As Integer
        Dim inum As Single
        Dim sDBDesc As String
        Dim NumCT As Integer
        Dim objIndex, iPos As Integer
        Dim sepType As Integer
        Dim arraylength As Integer

        iPos = 1
        sepType = 0

        ' These three header integers are read for every optimize flag, so they are always
        ' consumed before the flag decides whether cost blocks follow.
        GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
        GetIntegerData(ArchiveString, iPos, sepType, iTag, arraylength)
        GetIntegerData(ArchiveString, iPos, sepType, NumCT, arraylength)

        ' Flags 1, 2 and 5 parse the same two blocks in the same way. Flag 0, and any value not
        ' listed, stops after the header and leaves the cost arrays untouched.
        Select Case mvarOptimizeFlag
            Case 0
                'do nothing

            Case 2
                objIndex = 0
                ' Each block begins with an integer count, which is passed to ResetCostTypeAmounts
                ' along with the object type. The loop then runs to mvarNumCostTypeAmounts as it
                ' stands after that call, reading a cost type, an amount and a description for
                ' each 1-based entry. If the count is left at 2, for example, the next six fields
                ' fill entries 1 and 2.
                GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                ResetCostTypeAmounts(objIndex, objtypesEnum.objtypePipe)
                For Index = 1 To mvarNumCostTypeAmounts
                    GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                    CostType(Index) = objIndex
                    GetSingleData(ArchiveString, iPos, sepType, inum, arraylength)
                    CostTypeAmount(Index) = inum
                    GetStringData(ArchiveString, iPos, sepType, sDBDesc, arraylength, True)
                    CostTypeDBDesc(Index) = sDBDesc
                Next Index

                objIndex = 0
                GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                ' The additional-loss block starts right where the pipe loop stopped reading and
                ' has the same count-then-triplet layout. It fills the AddLoss cost arrays up to
                ' mvarNumAddLossCostTypeAmounts.
                ResetCostTypeAmounts(objIndex, objtypesEnum.objtypeAddLoss)
                For Index = 1 To mvarNumAddLossCostTypeAmounts
                    GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                    AddLossCostType(Index) = objIndex
                    GetSingleData(ArchiveString, iPos, sepType, inum, arraylength)
                    AddLossCostTypeAmount(Index) = inum
                    GetStringData(ArchiveString, iPos, sepType, sDBDesc, arraylength, True)
                    AddLossCostTypeDBDesc(Index) = sDBDesc
                Next Index

            Case 1, 5
                objIndex = 0
                ' These reads are identical to the flag 2 branch, so any change to the archive
                ' layout has to be made in both branches.
                GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                ResetCostTypeAmounts(objIndex, objtypesEnum.objtypePipe)
                For Index = 1 To mvarNumCostTypeAmounts
                    GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                    CostType(Index) = objIndex
                    GetSingleData(ArchiveString, iPos, sepType, inum, arraylength)
                    CostTypeAmount(Index) = inum
                    GetStringData(ArchiveString, iPos, sepType, sDBDesc, arraylength, True)
                    CostTypeDBDesc(Index) = sDBDesc
                Next Index

                objIndex = 0
                GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                ResetCostTypeAmounts(objIndex, objtypesEnum.objtypeAddLoss)
                For Index = 1 To mvarNumAddLossCostTypeAmounts
                    GetIntegerData(ArchiveString, iPos, sepType, objIndex, arraylength)
                    AddLossCostType(Index) = objIndex
                    GetSingleData(ArchiveString, iPos, sepType, inum, arraylength)
                    AddLossCostTypeAmount(Index) = inum
                    GetStringData(ArchiveString, iPos, sepType, sDBDesc, arraylength, True)
                    AddLossCostTypeDBDesc(Index) = sDBDesc
                Next Index
        End Select

    End Sub

    ''' <summary>
    ''' Returns 4·Area/ID, taking both values for the same diameter change type. For a full circular
    ''' bore this equals π times the diameter: an ID of 2 gives an area of 3.1416, and 4·3.1416/2 =
    ''' 6.2832. A zero ID gives a non-finite Single rather than an exception.
    ''' </summary>
    Friend Function WettedPerimeter(Optional ByRef diaChangeType As diaChangeEnum = diaChangeEnum.diaSolverReduced) As Single
        ' Compute and return the wetted perimeter of the pipe

        WettedPerimeter = 4 * Area(diaChangeType) / IDFeet(diaChangeType)

    End Function
    Friend Sub ClearHTResistance(Optional ByRef ClearRow As Integer = 0)

        'clears all heat transfer resistance object properties

        Dim I As Integer

        ' ClearRow 0 replaces rows 1 through 6 with fresh HeatTransferResistance objects. Any
        ' other value replaces only that row, so the caller must pass a row inside the array's
        ' bounds. Slot 0 is never touched here.
        If ClearRow = 0 Then
            For I = 1 To 6
                mvarHTResistance(I) = Nothing
                mvarHTResistance(I) = New HeatTransferResistance()
            Next I
        Else
            mvarHTResistance(ClearRow) = Nothing
            mvarHTResistance(ClearRow) = New HeatTransferResistance()
        End If

    End Sub

    ''' <summary>
    ''' Handles one GSC parameter: 0 is design factor, 1 roughness, 2 scaling factor and 3
    ''' insulation thickness. Calls are meant to come in pairs. With ResetFlag False, the current
    ''' user value is saved into a mvarStored field and overwritten with the solver value from
    ''' GetSolverValueInUserUnits. With ResetFlag True, the saved value is copied back. A reset with
    ''' no prior save restores whatever the stored field last held. Value types other than All and
    ''' GSC change nothing.
    ''' </summary>
    Friend Sub TransferSolverValuesToUser(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ResetFlag As Boolean = False)

        ' Transfer solver values from the non-model arrays to the user arrays. Storage of
        ' user values in non-model storage should be provided for here to allow
        ' temporary transfers of the user values back to the user arrays to
        ' check their values against GSC constraints.

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeAll, solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        'design factor
                        If ResetFlag Then
                            mvarDesignFactor = mvarStoredDesignFactor
                        Else
                            mvarStoredDesignFactor = DesignFactor(diaChangeEnum.diaInput)
                            mvarDesignFactor = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                        End If
                    Case 1
                        'roughness
                        If ResetFlag Then
                            ' Each roughness type restores the field whose value it saved into
                            ' mvarStoredRoughness: types 0, 1 and 10 saved mvareps, while types 3
                            ' and 4 saved the input-side RoughnessSelect value, which goes back
                            ' into mvarRoughness. Type 2 and unlisted codes restore nothing.
                            Select Case mvarRoughnessType
                                Case 0, 10, 1
                                    mvareps = mvarStoredRoughness
                                Case 3
                                    mvarRoughness = mvarStoredRoughness
                                Case 4
                                    mvarRoughness = mvarStoredRoughness
                                Case 2
                                    'no action
                            End Select
                        Else
                            Select Case mvarRoughnessType
                                ' Type 0 takes its user roughness from GetSolverValueInUserUnits,
                                ' which is the solver eps converted from feet into RoughnessUnits
                                ' when those units exist. mvarSolverRoughness gets the same value.
                                Case 0
                                    mvarStoredRoughness = mvareps
                                    mvareps = epsSolver
                                    mvarRoughnessDB = "None"
                                    mvarRoughness = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                                    mvarSolverRoughness = mvarRoughness
                                Case 1
                                    mvarStoredRoughness = mvareps
                                    mvareps = epsSolver
                                    mvarRoughnessDB = "None"
                                    ' Type 1 keeps roughness relative to the input inside
                                    ' diameter. For example, epsSolver 0.00015 with IDFeet 0.5
                                    ' gives 0.0003.
                                    mvarRoughness = epsSolver / IDFeet(diaChangeEnum.diaInput)
                                    mvarSolverRoughness = mvarRoughness
                                Case 3
                                    mvarRoughnessDB = "None"
                                    ' Types 3 and 4 save the input-side RoughnessSelect value and
                                    ' take the solver-side one. Type 4 also saves the input design
                                    ' factor into mvarStoredDesignFactor.
                                    mvarStoredRoughness = RoughnessSelect(diaChangeEnum.diaInput)
                                    mvarRoughness = RoughnessSelect(diaChangeEnum.diaSolver)
                                    mvarSolverRoughness = mvarRoughness
                                Case 4
                                    mvarStoredDesignFactor = DesignFactor(diaChangeEnum.diaInput)
                                    mvarRoughnessDB = "None"
                                    mvarStoredRoughness = RoughnessSelect(diaChangeEnum.diaInput)
                                    mvarRoughness = RoughnessSelect(diaChangeEnum.diaSolver)
                                    mvarSolverRoughness = mvarRoughness
                                Case 10
                                    mvarStoredRoughness = mvareps
                                    mvareps = epsSolver
                                    mvarRoughnessDB = "None"
                                    ' Type 10 scales epsSolver by the Convert_To_s2_ft5 factor for
                                    ' mvarSolverRoughnessUnits directly, without calling
                                    ' GetSolverValueInUserUnits.
                                    mvarRoughness = epsSolver * Convert_To_s2_ft5((mvarSolverRoughnessUnits))
                                    mvarSolverRoughness = mvarRoughness
                                Case 2
                                    'no action
                            End Select
                        End If
                    Case 2
                        'scaling factor
                        If ResetFlag Then
                            mvarScalingFactor = mvarStoredScalingFactor
                        Else
                            mvarStoredScalingFactor = ScalingFactor(diaChangeEnum.diaInput)
                            mvarScalingFactor = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                        End If
                    Case 3
                        'insulation thickness
                        If ResetFlag Then
                            ' Insulation thickness is held in heat transfer resistance row 3. That
                            ' row's Thickness is saved, replaced and restored directly.
                            HTResistance(3).Thickness = mvarStoredInsulationThickness
                        Else
                            mvarStoredInsulationThickness = HTResistance(3).Thickness
                            HTResistance(3).Thickness = GetSolverValueInUserUnits(solverValueTypeEnum.solverValueTypeGSC, GSCParameter)
                        End If
                End Select
            Case Else
                'no action
        End Select

    End Sub
    ''' <summary>
    ''' Returns the solver-side value of one GSC parameter in user units. Through its ByRef
    ''' arguments it also passes back the units code and the raw solver value that was read.
    ''' ReturnUnits is cleared first. For XTS, for unlisted value types, and for roughness types 2
    ''' or unlisted, nothing is assigned, so the result is 0.
    ''' </summary>
    Friend Function GetSolverValueInUserUnits(ByRef solverValueType As solverValueTypeEnum, Optional ByRef GSCParameter As Integer = 0, Optional ByRef ReturnUnits As String = "", Optional ByRef SolverValue As Single = 0) As Single

        'ReturnUnits is returned in case the caller needs to know the actual
        'units code returned

        ReturnUnits = ""

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeXTS
                'no action
            Case solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        'design factor
                        SolverValue = DesignFactorSolver
                        ' Zero is accepted as a solver design factor here. The DesignFactor
                        ' property, by contrast, needs a solver value above 0 before it uses the
                        ' solver copy.
                        If SolverValue >= 0 Then
                            GetSolverValueInUserUnits = SolverValue
                        Else
                            GetSolverValueInUserUnits = DesignFactor(diaChangeEnum.diaInput)
                        End If
                        ReturnUnits = "None"
                    Case 1
                        'roughness
                        'Use epsSolver for types that reset epsSolver, etc.
                        'For others, use mvarRoughness.
                        Select Case mvarRoughnessType
                            Case 0
                                SolverValue = eps(diaChangeEnum.diaSolver)
                                ' The value is converted from feet into RoughnessUnits when
                                ' UnitsExist recognises those units. Otherwise the raw solver eps
                                ' is returned and labelled "feet".
                                If SolverValue >= 0 And UnitsExist(RoughnessUnits) Then
                                    GetSolverValueInUserUnits = SolverValue * Convert_From_Feet(RoughnessUnits)
                                    ReturnUnits = RoughnessUnits
                                ElseIf UnitsExist(RoughnessUnits) Then
                                    GetSolverValueInUserUnits = eps(diaChangeEnum.diaSolver) * Convert_From_Feet(RoughnessUnits)
                                    ReturnUnits = RoughnessUnits
                                Else
                                    GetSolverValueInUserUnits = eps(diaChangeEnum.diaSolver)
                                    ReturnUnits = "feet"
                                End If
                            Case 1
                                SolverValue = epsSolver
                                If SolverValue >= 0 Then
                                    ' The result is roughness relative to the input inside
                                    ' diameter. epsSolver is used when it is 0 or more, and
                                    ' eps(diaSolver) otherwise.
                                    GetSolverValueInUserUnits = SolverValue / IDFeet(diaChangeEnum.diaInput)
                                    ReturnUnits = "None"
                                Else
                                    GetSolverValueInUserUnits = eps(diaChangeEnum.diaSolver) / IDFeet(diaChangeEnum.diaInput)
                                    ReturnUnits = "None"
                                End If
                            Case 3
                                SolverValue = DesignFactorSolver
                                ' The solver design factor scales roughness by (1/factor)^0.54. A
                                ' factor of 0.9 gives 1.111^0.54 ≈ 1.0585, so an mvarRoughness of
                                ' 120 becomes about 127.0 in mvarSolverRoughness. A factor of zero
                                ' or less returns the input roughness.
                                If SolverValue > 0 Then
                                    mvarSolverRoughness = Math.Pow(1 / SolverValue, 0.54) * mvarRoughness
                                    GetSolverValueInUserUnits = RoughnessSelect(diaChangeEnum.diaSolver)
                                Else
                                    GetSolverValueInUserUnits = RoughnessSelect(diaChangeEnum.diaInput)
                                End If
                                ' DesignFactorSolver is overwritten with the input design factor
                                ' after either branch, so this read changes state. A second call
                                ' sees the input factor instead of the value that
                                ' TransferXTSAndGSCValuesToSolver stored.
                                DesignFactorSolver = DesignFactor(diaChangeEnum.diaInput)
                                ReturnUnits = "None"
                            Case 4
                                SolverValue = DesignFactorSolver
                                If SolverValue > 0 Then
                                    ' Type 4 scales the input roughness linearly, so a factor of
                                    ' 1.2 on 100 gives 120 in mvarSolverRoughness. The same reset
                                    ' of DesignFactorSolver follows.
                                    mvarSolverRoughness = SolverValue * RoughnessSelect(diaChangeEnum.diaInput)
                                    GetSolverValueInUserUnits = RoughnessSelect(diaChangeEnum.diaSolver)
                                Else
                                    GetSolverValueInUserUnits = RoughnessSelect(diaChangeEnum.diaInput)
                                End If
                                DesignFactorSolver = DesignFactor(diaChangeEnum.diaInput)
                                ReturnUnits = "None"
                            Case 10
                                SolverValue = epsSolver
                                ' This mirrors type 0, but uses Convert_From_s2_ft5, requires a
                                ' value strictly above zero, and labels the unconverted fallback
                                ' "None" instead of "feet".
                                If SolverValue > 0 And UnitsExist(RoughnessUnits) Then
                                    GetSolverValueInUserUnits = SolverValue * Convert_From_s2_ft5(RoughnessUnits)
                                    ReturnUnits = RoughnessUnits
                                ElseIf UnitsExist(RoughnessUnits) Then
                                    GetSolverValueInUserUnits = eps(diaChangeEnum.diaSolver) * Convert_From_s2_ft5(RoughnessUnits)
                                    ReturnUnits = RoughnessUnits
                                Else
                                    GetSolverValueInUserUnits = eps(diaChangeEnum.diaSolver)
                                    ReturnUnits = "None"
                                End If
                            Case 2
                                'no action
                        End Select
                    Case 2
                        'scaling factor
                        SolverValue = ScalingFactorSolver
                        ' The scaling factor is reported as "Percent" on both branches; only the
                        ' source of the value differs.
                        If SolverValue >= 0 Then
                            GetSolverValueInUserUnits = SolverValue
                            ReturnUnits = "Percent"
                        Else
                            GetSolverValueInUserUnits = ScalingFactor(diaChangeEnum.diaInput)
                            ReturnUnits = "Percent"
                        End If
                    Case 3
                        'insulation thickness
                        SolverValue = HTResistance(3).SolverThickness
                        ' The solver thickness and the user thickness each carry their own units
                        ' code, and the two may differ, so callers should rely on ReturnUnits.
                        If SolverValue >= 0 Then
                            GetSolverValueInUserUnits = SolverValue
                            ReturnUnits = HTResistance(3).SolverThicknessUnits
                        Else
                            GetSolverValueInUserUnits = HTResistance(3).Thickness
                            ReturnUnits = HTResistance(3).ThicknessUnits
                        End If
                End Select
            Case Else
                'no action
        End Select

    End Function

    ''' <summary>
    ''' Works in the opposite direction to GetSolverValueInUserUnits: ValueToSet is written into the
    ''' solver-side field for the GSC parameter. For roughness types 3 and 4, the roughness value
    ''' goes into DesignFactorSolver, and GetSolverValueInUserUnits later turns it into a roughness.
    ''' On those types, parameters 0 and 1 share one field, so whichever call comes last wins.
    ''' </summary>
    Friend Sub TransferXTSAndGSCValuesToSolver(ByVal solverValueType As solverValueTypeEnum, Optional ByVal GSCParameter As Integer = 0, Optional ByVal ValueToSet As Single = 1)

        ' Transfer solver values from the user arrays to the non-model arrays.
        '
        ' The GSCParameter parameter tells
        ' which property the passed value, ValueToSet, corresponds to.

        Select Case solverValueType
            Case solverValueTypeEnum.solverValueTypeAll, solverValueTypeEnum.solverValueTypeGSC
                Select Case GSCParameter
                    Case 0
                        'design factor
                        'for all types being used by GSC
                        DesignFactorSolver = ValueToSet
                    Case 2
                        'scaling factor
                        ScalingFactorSolver = ValueToSet
                    Case 1
                        'roughness
                        Select Case RoughnessType
                            Case 0, 1, 10
                                epsSolver = ValueToSet
                            Case 3
                                DesignFactorSolver = ValueToSet
                            Case 4
                                DesignFactorSolver = ValueToSet
                            Case 2
                                'no action
                        End Select
                        'Ignore other roughness type codes
                    Case 3
                        ' Thickness is stored only when heat transfer is modeled with one of the
                        ' four listed models and row 3 already has a positive solver thickness in
                        ' feet; otherwise the value is dropped. And and Or evaluate every operand,
                        ' so HeatTransferModel is read even when heat transfer is not modeled.
                        If IsHeatTransferModeled() _
                                    And (HeatTransferModel = HT.Convection _
                                    Or HeatTransferModel = HT.Convection_HeatFlux _
                                    Or HeatTransferModel = HT.Convection_HeatTrace _
                                    Or HeatTransferModel = HT.BuriedPipe) Then
                            'heat transfer problem
                            If HTResistance(3).ThicknessFeet(diaChangeEnum.diaSolver) > 0 Then
                                HTResistance(3).SolverThickness = ValueToSet
                            End If
                        End If
                End Select
            Case Else
                'no action
        End Select

    End Sub

    ''' <summary>
    ''' Returns or sets the pipe design factor for this pipe object using the specified diameter change type.
    ''' </summary>
    ''' <param name="diaChangeType">Optional constant of type diaChangeEnum specifying the diameter change type for this property: diaInput or diaInputReduced return DesignFactor; diaSolver and diaSolverReduced return DesignFactorSolver.</param>
    ''' <value>diaInput sets DesignFactor to the specified value.</value>
    Friend Property DesignFactor(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            ' Solver change types use DesignFactorSolver only when it is above 0; a zero or
            ' negative value falls back to the input factor. The setter ignores diaChangeType and
            ' always writes the input factor.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    DesignFactor = mvarDesignFactor
                Case Else
                    If DesignFactorSolver > 0 Then
                        DesignFactor = DesignFactorSolver
                    Else
                        DesignFactor = mvarDesignFactor
                    End If
            End Select
        End Get
        Set(value As Single)
            mvarDesignFactor = value
        End Set
    End Property

    ''' <summary>
    ''' Input change types return mvarScalingFactor. Solver types return ScalingFactorSolver only
    ''' when it is positive, so a solver value of 0 with an input of 100 reads as 100. The setter
    ''' always writes mvarScalingFactor, whatever diaChangeType is passed.
    ''' </summary>
    Friend Property ScalingFactor(Optional ByVal diaChangeType As diaChangeEnum = diaChangeEnum.diaInput) As Single
        Get
            ' Returns or sets the scaling factor for this pipe using
            ' the specified diameter change type.
            Select Case diaChangeType
                Case diaChangeEnum.diaInput, diaChangeEnum.diaInputReduced
                    ScalingFactor = mvarScalingFactor
                Case Else
                    If ScalingFactorSolver > 0 Then
                        ScalingFactor = ScalingFactorSolver
                    Else
                        ScalingFactor = mvarScalingFactor
                    End If
            End Select
        End Get
        Set(value As Single)
            mvarScalingFactor = value
        End Set
    End Property

    ''' <summary>
    ''' Scans the global GSCManager variables from 1 to NumVariables for one that is applied, has
    ''' object type 0, has a tag equal to this pipe's mvarNumber, and has the requested parameter
    ''' type. It stops at the first match and returns False when there is no match or the list is
    ''' empty.
    ''' </summary>
    Friend Function IsGSCVariableTypeUsed(ByRef GSCVarType As Integer) As Boolean

        ' Check the GSC variables in this pipe and see if it found a
        '   variable matching the passed type

        Dim I As Integer

        IsGSCVariableTypeUsed = False
        With GSCManager
            For I = 1 To .NumVariables
                With .VariableObj(I)
                    If .Apply Then
                        If .ObjectType = 0 And .ObjectTag = mvarNumber Then
                            If .ParameterType = GSCVarType Then
                                'found it
                                IsGSCVariableTypeUsed = True
                                Exit For
                            End If
                        End If
                    End If
                End With
            Next I
        End With

    End Function

    ''' <summary>
    ''' Assigns the set with version 2 only when UseDASet is True and the ID is absent. It removes
    ''' the set only when UseDASet is False and the ID is present. In every other case the arrays
    ''' are left unchanged.
    ''' </summary>
    Friend Sub UpdateDesignAlertUsage(ByRef DASetIndex As Integer, ByRef UseDASet As Boolean)

        ' Called from frmDesignAlerts.chkUseDASet_CheckStateChanged when setting
        ' check box checked status on frmDesignAlerts form.

        Dim DASetID, DAIndexInObject As Integer

        'Is this DA Set assigned to this object?

        DASetID = DesignAlertMgr.DesignAlertSet(DASetIndex).DASetID
        DAIndexInObject = GetDesignAlertIndexInObject(DASetID)

        If UseDASet Then
            'check that DA is not already assigned before adding
            If DAIndexInObject = 0 Then
                AddDesignAlert(DASetID, 2)
            End If
        Else
            'check that DA is assigned before trying to remove it
            '   index to unassigned DA returns from GetDesignAlertIndexInObject as 0.
            If DAIndexInObject > 0 Then
                RemoveDesignAlert(DASetID)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Performs a linear search of the 1-based ID array and returns the first matching position. It
    ''' returns 0 when the ID is absent, which is why callers use 0 to mean "not assigned".
    ''' </summary>
    Friend Function GetDesignAlertIndexInObject(ByVal DASetID As Integer) As Integer

        'Gets the DA data for this object.
        '   The DA Set with ID DASetID is passed.
        'Returns the index in the Version array of the
        '   matching DA Set.

        Dim I As Integer

        For I = 1 To NumDesignAlerts
            If mvarDesignAlertSetID(I) = DASetID Then
                Return I
            End If
        Next

        Return 0

    End Function
    ''' <summary>
    ''' Matching is by ID only, so a set that is already present with a different version is neither
    ''' added nor updated. With two entries, for example, the count becomes 3 and both arrays grow
    ''' to an upper bound of 3, with slot 0 unused.
    ''' </summary>
    Friend Sub AddDesignAlert(ByVal DASetID As Integer, ByVal DASetVersion As Integer)

        'Adds a DA to the obect

        Dim I As Integer

        'check for match against list of existing DA
        For I = 1 To NumDesignAlerts
            'check by ID because version might be different
            If mvarDesignAlertSetID(I) = DASetID Then
                'object already contains the same DA Set - don't double add
                Exit Sub
            End If
        Next I

        '   increment total
        NumDesignAlerts += 1

        '   increase array size
        ReDim Preserve mvarDesignAlertSetID(NumDesignAlerts)
        ReDim Preserve mvarDesignAlertVersion(NumDesignAlerts)

        '   set new components
        mvarDesignAlertSetID(NumDesignAlerts) = DASetID
        mvarDesignAlertVersion(NumDesignAlerts) = DASetVersion

    End Sub
    ''' <summary>
    ''' ReDim without Preserve discards the contents and leaves each array with only slot 0.
    ''' AddDesignAlert can then grow the arrays from there with ReDim Preserve.
    ''' </summary>
    Friend Sub ClearAllDesignAlerts()
        ' Called from DDCEnableWithFileAdd when previewing files

        NumDesignAlerts = 0
        ReDim mvarDesignAlertSetID(NumDesignAlerts)
        ReDim mvarDesignAlertVersion(NumDesignAlerts)

    End Sub
    ''' <summary>
    ''' Closes the gap by moving every later entry down one slot in both arrays and then trimming
    ''' the last slot. For example, with IDs 7, 9 and 12 in slots 1 to 3, removing 9 moves 12 into
    ''' slot 2 and shrinks the arrays to an upper bound of 2. An ID that is not found changes
    ''' nothing.
    ''' </summary>
    Friend Sub RemoveDesignAlert(ByVal DASetID As Integer)
        'removes the passed DASetID from the object

        Dim I, Pos As Integer

        'get position in arrays of the DA to remove
        Pos = GetDesignAlertIndexInObject(DASetID)

        If Pos > 0 Then
            'shift DASetID and versions down by one
            For I = Pos To (NumDesignAlerts - 1)
                mvarDesignAlertSetID(I) = mvarDesignAlertSetID(I + 1)
                mvarDesignAlertVersion(I) = mvarDesignAlertVersion(I + 1)
            Next I

            NumDesignAlerts = (NumDesignAlerts - 1)

            'resize arrays to eliminate last entry
            ReDim Preserve mvarDesignAlertSetID(NumDesignAlerts)
            ReDim Preserve mvarDesignAlertVersion(NumDesignAlerts)
        End If

    End Sub

    ''' <summary>
    ''' Returns True when some additional loss flagged LossIncludeAsID maps, through LossIndex, to
    ''' an item in the global AddLossMgr with IsDynamicK set. Indexes with no item are skipped, and
    ''' the scan stops at the first dynamic item.
    ''' </summary>
    Private Function PipeHasDynamicLosses() As Boolean
        'Pipe has dynamic losses if it has dynamic losses assigned

        Dim I As Integer
        Dim HasDynamicLosses As Boolean

        With AddLossObj
            HasDynamicLosses = False
            For I = 1 To .NumAddLosses
                If .LossIncludeAsID(I) Then
                    If Not AddLossMgr.AddLossItem(.LossIndex(I)) Is Nothing Then
                        If (AddLossMgr.AddLossItem(.LossIndex(I)).IsDynamicK) Then
                            HasDynamicLosses = True
                            Exit For
                        End If
                    End If
                End If
            Next I
        End With

        PipeHasDynamicLosses = HasDynamicLosses

    End Function

    ''' <summary>
    ''' Sums equivalent length over the table entries from 0 to iGATECLOSED whose quantity is above
    ''' zero. Each elbow, tee or valve entry adds the helper's Kfit times its count, so 3 elbows
    ''' with a Kfit of 2.5 add 7.5. Any index outside those ranges is taken as a user-added length
    ''' in EquivLengthUnits.
    ''' </summary>
    Friend Function Update_Pipe_EquivLength_Total() As Single

        ' This module updates the pipe equivalent length total

        Dim TotalEquivLength As Single = 0
        Dim FittingSubtype As Integer
        Dim EquivFittingType As equivLengthFittingTypeEnum
        Dim eslt_fix As Single
        Dim Kfit As Single
        Dim D As Single
        Dim Roughness_value As Single
        Dim I As Integer

        ' The helpers are given the diameter in inches. ID is used as it stands when its units are
        ' inches; otherwise the solver-reduced diameter in feet is multiplied by 12, so 0.5 ft
        ' gives 6.
        If IDUnits = "inches" Then
            D = ID
        Else
            D = IDFeet(diaChangeEnum.diaSolverReduced) * 12
        End If
        ' Only roughness type 3 passes its own mvarRoughness to the helpers; every other type
        ' passes the fixed value 120.
        If mvarRoughnessType = 3 Then
            Roughness_value = mvarRoughness
        Else
            Roughness_value = 120
        End If

        For I = 0 To iGATECLOSED
            ' The index ranges choose the elbow, tee or valve family, and the position within a
            ' family chooses subtype 0, 1 or 2.
            If PipeEquivLengthTableQuantities(I) > 0 Then
                'Determine the type of fitting
                If I >= iELBOW90D1 And I <= iELBOW45 Then       ' 1 - 3
                    EquivFittingType = equivLengthFittingTypeEnum.equivLengthFittingTypeElbow
                    Select Case I
                        Case iELBOW90D1
                            FittingSubtype = 0
                        Case iELBOW90D2
                            FittingSubtype = 1
                        Case iELBOW45
                            FittingSubtype = 2
                    End Select
                ElseIf I = iTEE Then                             '4
                    EquivFittingType = equivLengthFittingTypeEnum.equivLengthFittingTypeTee
                    FittingSubtype = 0
                ElseIf I >= iGATEOPEN And I <= iGATECLOSED Then  '5 - 7
                    EquivFittingType = equivLengthFittingTypeEnum.equivLengthFittingTypeValve
                    Select Case I
                        Case iGATEOPEN
                            FittingSubtype = 0
                        Case iGATEPARTCLSD
                            FittingSubtype = 1
                        Case iGATECLOSED
                            FittingSubtype = 2
                    End Select

                Else
                    EquivFittingType = equivLengthFittingTypeEnum.equivLengthFittingTypeUserAdded
                End If

                Select Case EquivFittingType
                    Case equivLengthFittingTypeEnum.equivLengthFittingTypeElbow
                        EquivLengthLossTypeValues_Elbows(FittingSubtype, D, eslt_fix, Kfit, Roughness_value)
                        ' Kfit, as left by the helper call, is multiplied by the number of
                        ' fittings of this kind.
                        TotalEquivLength += Kfit * PipeEquivLengthTableQuantities(I)

                    Case equivLengthFittingTypeEnum.equivLengthFittingTypeTee
                        EquivLengthLossTypeValues_Tees(FittingSubtype, D, eslt_fix, Kfit, Roughness_value)
                        TotalEquivLength += Kfit * PipeEquivLengthTableQuantities(I)

                    Case equivLengthFittingTypeEnum.equivLengthFittingTypeValve
                        EquivLengthLossTypeValues_Valves(FittingSubtype, D, eslt_fix, Kfit, Roughness_value)
                        TotalEquivLength += Kfit * PipeEquivLengthTableQuantities(I)

                    Case equivLengthFittingTypeEnum.equivLengthFittingTypeUserAdded
                        ' For a user-added entry the quantity is a length rather than a count, so
                        ' it is only converted from EquivLengthUnits into feet.
                        TotalEquivLength += PipeEquivLengthTableQuantities(I) * Convert_To_Feet(EquivLengthUnits)

                End Select
            End If
        Next I

        Return TotalEquivLength

    End Function
    Friend Sub InitializeDDCPipe(ByVal iBasePipe As Integer, Optional ByVal TagIncrement As Integer = 1000000, Optional ByVal XOffset As Integer = 1000, Optional ByVal YOffset As Integer = 1000)

    End Sub
End Class
