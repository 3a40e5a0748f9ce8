' Manages a relief valve's constraint names, copies chosen groups of valve settings from another
' junction's valve, and exposes the area, diameter and loss properties whose setters keep derived
' solver values current. CopyJctTypeDataFromGrid walks a checklist grid and, for each ticked row,
' copies one group of fields from the source valve. It assigns through the property setters, so
' their side effects run as part of the copy: orifice area in square feet, base area, loss factor
' updates and raw data references. Several setters convert a value and its units to feet or square
' feet, so the order in which a value and its units are set decides which conversion comes last.
' Constraint names sit in a one-based array whose upper bound follows mvarNumConstraints, and
' every constraint member here indexes it from 1.
Imports C1.Win.C1FlexGrid.Classic

Partial Class ReliefValve

#Region "Methods"

    ''' <summary>
    ''' Searches slots 1 through mvarNumConstraints for an exact match and stops at the first one.
    ''' It returns True and writes that slot to ConstraintIndex. When nothing matches, or the count
    ''' is zero, it returns False and leaves ConstraintIndex as the caller passed it.
    ''' </summary>
    Public Function FindConstraint( _
                        ByRef ConstraintName As String, _
                        Optional ByRef ConstraintIndex As Integer = 0 _
                                  ) As Boolean

        ' In EXE mode a runtime error skips to the next statement instead of raising, so a failed
        ' comparison just moves the search on.
        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        Dim Index As Integer
        Dim Found As Boolean = False
        For Index = 1 To mvarNumConstraints
            If mvarConstraintName(Index) = ConstraintName Then
                Found = True
                ConstraintIndex = Index
                Exit For
            End If
        Next
        Return Found

    End Function

    ''' <summary>
    ''' Copies the groups of settings ticked in GEGrid from the source junction's relief valve onto
    ''' this valve. It returns True when a transient data group was refused because the profiles or
    ''' loss models did not fit; the refusal text goes into the parent junction's error array. Rows
    ''' are handled top to bottom, so a group copied on an earlier row is already in place when a
    ''' later row's checks read this valve's fields.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean
        Dim i As Integer
        Dim MyRValve As ReliefValve
        Dim UseTempLoadingValue As Boolean
        Dim ErrorFound As Boolean
        Dim j As Integer
        Dim ItemCounts As Integer
        Dim LossTypeText As String = ""
        Dim TransientLossTypeText As String

        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        ' The caller's LoadFlag is saved and LoadFlag is held True while the fields are assigned.
        ' It is restored at the end, after the final base area calculation.
        UseTempLoadingValue = LoadFlag
        LoadFlag = True
        ErrorFound = False

        MyRValve = SourceJct.JReliefValve
        ' Column 1 holds each row's check box and RowData holds the jctreliefvalvelistItems value
        ' that picks the group to copy. Unticked rows are skipped entirely.
        For i = 0 To (GEGrid.Rows - 1)
            If GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked Then
                Select Case GEGrid.RowData(i)
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistBalanced
                        Balanced = MyRValve.Balanced
                        ' Remote sensing is turned off whenever the copied valve is not balanced,
                        ' so an unbalanced valve never keeps a remote pipe from earlier settings.
                        If Not MyRValve.Balanced Then
                            UseRemoteSensing = False
                            RemotePipeNumber = 0
                        End If
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistApplyRateLimits
                        ' The rate flags copied at the end of this case are cleared on this valve
                        ' when its opening or closing type is not 2, so rate limits are only
                        ' carried over for a type 2 profile.
                        NumberofRateDataPoints = MyRValve.NumberofRateDataPoints
                        ' The arrays are rebuilt with upper bound N, and the loop fills slots 1 to
                        ' N, leaving slot 0 unused. For example, with N = 3 each array gets slots
                        ' 0 to 3, and slots 1 to 3 take the source values. ReDim without Preserve
                        ' drops whatever this valve held before.
                        ReDim FromRatePercent(NumberofRateDataPoints)
                        ReDim ToRatePercent(NumberofRateDataPoints)
                        ReDim MaxUserClosingRate(NumberofRateDataPoints)
                        ReDim MaxUserOpeningRate(NumberofRateDataPoints)
                        For j = 1 To MyRValve.NumberofRateDataPoints
                            FromRatePercent(j) = MyRValve.FromRatePercent(j)
                            ToRatePercent(j) = MyRValve.ToRatePercent(j)
                            MaxUserClosingRate(j) = MyRValve.MaxUserClosingRate(j)
                            MaxUserOpeningRate(j) = MyRValve.MaxUserOpeningRate(j)
                        Next j
                        ApplyClosingRate = MyRValve.ApplyClosingRate
                        ApplyOpeningRate = MyRValve.ApplyOpeningRate
                        If OpeningType <> 2 Then ApplyOpeningRate = False
                        If ClosingType <> 2 Then ApplyClosingRate = False
                    ' These six grid items share one block, so ticking any of them copies the
                    ' whole loss model. That covers the opening and closing types, variable data
                    ' type, loss type, units, curve fit and user loss value, plus the raw data
                    ' file link.
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistClosingType, _
                     jctreliefvalvelistItems.jctreliefvalvelistLossType, _
                     jctreliefvalvelistItems.jctreliefvalvelistLossValue, _
                     jctreliefvalvelistItems.jctreliefvalvelistOpeningType, _
                     jctreliefvalvelistItems.jctreliefvalvelistRefDensity, _
                     jctreliefvalvelistItems.jctreliefvalvelistVariableDataType

                        OpeningType = MyRValve.OpeningType
                        ClosingType = MyRValve.ClosingType
                        VariableDataType = MyRValve.VariableDataType
                        LossType = MyRValve.LossType
                        PressureType = MyRValve.PressureType
                        FlowType = MyRValve.FlowType
                        PressureUnits = MyRValve.PressureUnits
                        FlowUnits = MyRValve.FlowUnits
                        MaxGraphX = MyRValve.MaxGraphX
                        CurveFitType = MyRValve.CurveFitType
                        NumCurveFitConsts = MyRValve.NumCurveFitConsts
                        ' Only constants 0 through NumCurveFitConsts - 1 are copied. Any higher
                        ' slots in mvarCurveFitConstant keep their previous values.
                        For j = 0 To (NumCurveFitConsts - 1)
                            mvarCurveFitConstant(j) = MyRValve.CurveFitConstant(j)

                        Next

                        ' The LossValueUser setter also resets the solver loss value to this user
                        ' value.
                        LossValueUser = MyRValve.LossValueUser
                        ' Reference density settings are taken from the source only for loss type
                        ' 3. For any other loss type the correction is forced off and the units
                        ' are set to "None".
                        Select Case LossType
                            Case Is = 3
                                RefDensityType = MyRValve.RefDensityType
                                RefDensityUserValue = MyRValve.RefDensityUserValue
                                RefDensityUserUnits = MyRValve.RefDensityUserUnits
                            Case Else
                                RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection
                                RefDensityUserUnits = "None"
                        End Select

                        'Utilize the same file name in the parent junction and raw data manager is raw data is utilized by two or more junctions
                        With JctObj(ParentJctIndex)
                            ' The raw data link changes only when the two junctions name different
                            ' files. The old reference is removed under the old name first,
                            ' because the name is overwritten on the next step.
                            If .RawDataFileName <> SourceJct.RawDataFileName Then
                                'The file names don't match between the two junctions - check if a filename is listed for the junction
                                If Not CommonStrings.EmptyString(.RawDataFileName) Then
                                    'First remove the raw data reference for this junction from the list
                                    RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber)
                                End If
                                ' The parent junction takes the source's file name. Registering it
                                ' below adds this junction under the current scenario number.
                                .RawDataFileName = SourceJct.RawDataFileName
                                If Not CommonStrings.EmptyString(.RawDataFileName) Then
                                    'Next add the raw data reference for this junction to the list if not already there
                                    ItemCounts = RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ScenarioMgr.CurrentNumber, 1)
                                    ' A count of zero from AddRawDataReference means the reference
                                    ' was not recorded, so the junction falls back to "None" and
                                    ' does not point at an unregistered file.
                                    If ItemCounts = 0 Then .RawDataFileName = "None"
                                End If
                            End If
                        End With

                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistFlowArea
                        CdADataSource = MyRValve.CdADataSource
                        API526Designation = MyRValve.API526Designation
                        ' Area and units are copied together only when the source units are
                        ' recognised. Otherwise the area becomes zero with "None" units, which
                        ' also drives OrificeFlowAreaSqFt to zero.
                        If CommonStrings.UnitsExist(MyRValve.FlowAreaUnits) Then
                            ' FlowArea is set first and converted with this valve's old units.
                            ' Setting FlowAreaUnits next converts again, so the final square foot
                            ' value uses the copied units.
                            FlowArea = MyRValve.FlowArea
                            FlowAreaUnits = MyRValve.FlowAreaUnits
                        Else
                            FlowArea = 0.0#
                            FlowAreaUnits = "None"
                        End If
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistCvXtData
                        ' The existing Cv/Kv-Xt data is cleared before the source set is copied
                        ' in, so entries the source lacks do not survive.
                        ClearAllCvXtData(False)
                        mvarUserCvKv_XtInfo.CopyMeFrom(MyRValve.mvarUserCvKv_XtInfo)

                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistBaseArea
                        BaseAreaType = MyRValve.BaseAreaType
                        BaseAreaValue = MyRValve.BaseAreaValue
                        BaseAreaUnits = MyRValve.BaseAreaUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistValveType
                        ValveType = MyRValve.ValveType
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistCrackPressure
                        CrackPressureType = MyRValve.CrackPressureType
                        CrackPressure = MyRValve.CrackPressure
                        CrackPressureUnits = MyRValve.CrackPressureUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistBackPressure
                        ' The back, over, blowdown and remote sensing groups each also copy
                        ' CrackPressureType, so ticking any one of them brings the source's
                        ' pressure type along.
                        CrackPressureType = MyRValve.CrackPressureType
                        BackPressure = MyRValve.BackPressure
                        BackPressureUnits = MyRValve.BackPressureUnits

                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistExitTemperature
                        ExitTemperature = MyRValve.ExitTemperature
                        ExitTemperatureUnits = MyRValve.ExitTemperatureUnits

                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistOverPressure
                        CrackPressureType = MyRValve.CrackPressureType
                        OverPressure = MyRValve.OverPressure
                        OverPressureUnits = MyRValve.OverPressureUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistBlowdownPressure
                        CrackPressureType = MyRValve.CrackPressureType
                        BlowdownPressure = MyRValve.BlowdownPressure
                        BlowdownPressureUnits = MyRValve.BlowdownPressureUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistUseRemoteSensing
                        CrackPressureType = MyRValve.CrackPressureType
                        UseRemoteSensing = MyRValve.UseRemoteSensing
                        RemotePipeNumber = MyRValve.RemotePipeNumber
                        RemoteLocationType = MyRValve.RemoteLocationType
                        UseSurgeAnticipation = MyRValve.UseSurgeAnticipation
                        RemoteSetpointHigh = MyRValve.RemoteSetpointHigh
                        RemoteSetpointHighUnits = MyRValve.RemoteSetpointHighUnits
                        RemoteSetpointLow = MyRValve.RemoteSetpointLow
                        RemoteSetpointLowUnits = MyRValve.RemoteSetpointLowUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistLossMultipliers
                        ' After the multipliers are replaced, the diameter unit factor is
                        ' recomputed from the new set.
                        ClearAllLossMultipliers(False)
                        mvarLossMultipliers.CopyMeFrom(MyRValve.LossMultipliers)
                        SetLossMultDiamUnitFactor()
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistCdA
                        RestrictedArea = MyRValve.RestrictedArea
                        ' RestrictedArea is set before its units, so the units setter makes the
                        ' final RestrictedAreaSqFt conversion with the copied units.
                        RestrictedAreaUnits = MyRValve.RestrictedAreaUnits.Trim
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistFD
                        FD = MyRValve.FD
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistFL
                        FL = MyRValve.FL
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistID
                        ' The ID setter only stores the number. IDUnits must come second because
                        ' its setter computes IDSolver from the stored ID and updates the loss
                        ' factor.
                        ID = MyRValve.ID
                        IDUnits = MyRValve.IDUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistOptFlag
                        OptimizeFlag = MyRValve.OptimizeFlag
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistOpenTransientData
                        Dim OkToCopy As Boolean = True
                        Dim LossTypeToTest As Integer
                        Dim TransientLossTypeToTest As Integer
                        ' Opening transient data is copied only if this valve's opening type
                        ' already equals the source's. If the loss models differ, it is also
                        ' copied when the source data's Y units are "Percent". Otherwise the loss
                        ' models must fall into the same family.
                        If OpeningType <> MyRValve.OpeningType Then
                            JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New Valve opening profile is not time based.")
                            JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the opening type for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the Time opening profile type on the Loss Model tab.")
                            ErrorFound = True
                            OkToCopy = False
                        ElseIf (LossType = MyRValve.LossType) Or _
                               (MyRValve.TransientData(0).YUnits(1) = "Percent") Then
                            'Required loss models match or original transient data in percent - no need to do more checking
                        Else
                            ' Loss types 0 and 5 map to the Cv family (0), 7 and 8 to Kv (1), and
                            ' 1 to K (2). For example, this valve at 5 and the source at 0 both
                            ' give 0, so the copy goes ahead. This valve at 1 and the source at 7
                            ' give 2 and 1, so it is refused. A loss type outside these cases
                            ' leaves the test value as it was.
                            Select Case LossType
                                Case Is = 0, 5
                                    LossTypeToTest = 0
                                    LossTypeText = "Cv"
                                Case Is = 7, 8
                                    LossTypeToTest = 1
                                    LossTypeText = "Kv"
                                Case Is = 1
                                    LossTypeToTest = 2
                                    LossTypeText = "K"
                            End Select
                            Select Case MyRValve.LossType
                                Case Is = 0, 5
                                    TransientLossTypeToTest = 0
                                    TransientLossTypeText = "Cv"
                                Case Is = 7, 8
                                    TransientLossTypeToTest = 1
                                    TransientLossTypeText = "Kv"
                                Case Is = 1
                                    TransientLossTypeToTest = 2
                                    TransientLossTypeText = "K"
                            End Select

                            ' On a family mismatch three message lines are added to the parent
                            ' junction's error list. The function will then return True and the
                            ' transient data stays as it was.
                            If LossTypeToTest <> TransientLossTypeToTest Then
                                JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New Valve transient Loss Model (" & TransientLossTypeText & ") does not match original Valve Loss Model (" & LossTypeText & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient Loss Model for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Valve Loss Model")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Loss Model.")
                                ErrorFound = True
                                OkToCopy = False
                            End If
                        End If
                        If OkToCopy Then
                            ' Set 0 holds the opening transient. It is cleared before the copy,
                            ' and the percent-dependent flag is copied with it so the data is read
                            ' the same way as on the source.
                            ClearAllTransientData(0, False)
                            TransientData(0).CopyMeFrom(MyRValve.TransientData(0))
                            PctDependentValues = MyRValve.PctDependentValues
                        End If
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistCloseTransientData
                        Dim OkToCopy As Boolean = True
                        Dim LossTypeToTest As Integer
                        Dim TransientLossTypeToTest As Integer
                        ' The closing row repeats the opening checks but uses transient set 1. It
                        ' still compares the opening type.
                        If OpeningType <> MyRValve.OpeningType Then
                            JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New Valve opening profile is not time based.")
                            JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the opening type for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the Time opening profile type on the Loss Model tab.")
                            ErrorFound = True
                            OkToCopy = False
                        ElseIf (LossType = MyRValve.LossType) Or _
                             (MyRValve.TransientData(1).YUnits(1) = "Percent") Then
                            'Required loss models match or original transient data in percent - no need to do more checking
                        Else
                            Select Case LossType
                                Case Is = 0, 5
                                    LossTypeToTest = 0
                                    LossTypeText = "Cv"
                                Case Is = 7, 8
                                    LossTypeToTest = 1
                                    LossTypeText = "Kv"
                                Case Is = 1
                                    LossTypeToTest = 2
                                    LossTypeText = "K"
                            End Select
                            Select Case MyRValve.LossType
                                Case Is = 0, 5
                                    TransientLossTypeToTest = 0
                                    TransientLossTypeText = "Cv"
                                Case Is = 7, 8
                                    TransientLossTypeToTest = 1
                                    TransientLossTypeText = "Kv"
                                Case Is = 1
                                    TransientLossTypeToTest = 2
                                    TransientLossTypeText = "K"
                            End Select

                            If LossTypeToTest <> TransientLossTypeToTest Then
                                JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New Valve transient Loss Model (" & TransientLossTypeText & ") does not match original Valve Loss Model (" & LossTypeText & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient Loss Model for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Valve Loss Model")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Loss Model.")
                                ErrorFound = True
                                OkToCopy = False
                            End If
                        End If
                        If OkToCopy Then
                            ClearAllTransientData(1, False)
                            TransientData(1).CopyMeFrom(MyRValve.TransientData(1))
                            PctDependentValues = MyRValve.PctDependentValues
                        End If
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistTransientSpecialCondition
                        TransientSpecialCondition = MyRValve.TransientSpecialCondition
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistFillDrainVentable
                        FillingDrainingVentable = MyRValve.FillingDrainingVentable
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistFillDrainCdA
                        FillingDrainingCdArea = MyRValve.FillingDrainingCdArea
                        FillingDrainingCdAreaUnits = MyRValve.FillingDrainingCdAreaUnits
                    Case Is = jctreliefvalvelistItems.jctreliefvalvelistFillDrainTemperature
                        FillingDrainingExternalTemperature = MyRValve.FillingDrainingExternalTemperature
                        FillingDrainingExternalTemperatureUnits = MyRValve.FillingDrainingExternalTemperatureUnits
                End Select
            End If
        Next

        ' LoadFlag is False only while CalcBaseArea runs, once at the end over all copied fields.
        ' The caller's value is then restored.
        MyRValve = Nothing
        LoadFlag = False
        Call CalcBaseArea()
        LoadFlag = UseTempLoadingValue

        ' True means at least one transient group was refused and messages were queued on the
        ' parent junction. Any other ticked groups were still copied.
        Return ErrorFound
    End Function

    ''' <summary>
    ''' Removes the name at ConstraintIndex by shifting later names down one slot, then shrinks the
    ''' array by one. For example, with four names and index 2, names 3 and 4 move to slots 2 and 3.
    ''' The loop ends with Index = 4, slot 4 is blanked, the count becomes 3 and the array is cut to
    ''' upper bound 3.
    ''' </summary>
    Public Function RemoveConstraint(ByRef ConstraintName As String, ByRef ConstraintIndex As Integer) As Boolean
        Dim Index As Integer

        If GlobalDeclarations.EXE_Mode Then
            On Error Resume Next
        End If

        ' When the index is already the last slot no shift is needed.
        If ConstraintIndex < mvarNumConstraints Then
            For Index = ConstraintIndex To mvarNumConstraints - 1
                mvarConstraintName(Index) = mvarConstraintName(Index + 1)
            Next
        End If

        mvarConstraintName(Index) = ""
        mvarNumConstraints = mvarNumConstraints - 1
        ' ReDim Preserve keeps slots 0 through the new count, so the array bound keeps matching
        ' mvarNumConstraints.
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

    End Function

#End Region

#Region "Properties"

    ''' <summary>
    ''' The stored multiplier applies only while automated sizing is in use and it is positive. In
    ''' every other case the getter returns 1.0, so a zero or negative stored value never scales
    ''' anything.
    ''' </summary>
    Public Property FLMultiplier() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarFLMultiplierValue > 0 Then FLMultiplier = mvarFLMultiplierValue Else FLMultiplier = 1.0#
            Else
                FLMultiplier = 1.0#
            End If
        End Get
        Set(ByVal Value As Single)
        End Set
    End Property
    ''' <summary>
    ''' Each write refreshes the square foot orifice area through UpdateOrificeFlowArea.
    ''' </summary>
    Public Property FlowArea() As Single
        Get
            FlowArea = mvarFlowArea
        End Get
        Set(ByVal Value As Single)
            mvarFlowArea = Value

            Call UpdateOrificeFlowArea()
        End Set
    End Property
    ''' <summary>
    ''' Changing units also refreshes the square foot orifice area, so writing the value and then
    ''' its units leaves a consistent result.
    ''' </summary>
    Public Property FlowAreaUnits() As String
        Get
            FlowAreaUnits = mvarFlowAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarFlowAreaUnits = Value

            Call UpdateOrificeFlowArea()
        End Set
    End Property
    ''' <summary>
    ''' Recomputes OrificeFlowAreaSqFt from the stored area and units and alerts the loss factor
    ''' only when the result changed. Repeated writes of the same value therefore do not trigger
    ''' recalculation.
    ''' </summary>
    Private Sub UpdateOrificeFlowArea()
        Dim OrificeFlowAreaWasSqFt As Single
        Dim didChangeValue As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaInputReduced

        OrificeFlowAreaWasSqFt = OrificeFlowAreaSqFt
        If UnitsExist(mvarFlowAreaUnits) Then
            ' The unit factor scales the stored area. For example, a factor of 1/144 turns an area
            ' of 2 into about 0.0139 square feet.
            OrificeFlowAreaSqFt = Units_Mod.Convert_To_Feet_Squared(mvarFlowAreaUnits) * mvarFlowArea
        Else
            OrificeFlowAreaSqFt = 0.0#
        End If
        If OrificeFlowAreaWasSqFt <> OrificeFlowAreaSqFt Then
            ' The change is reported as diaInputReduced, the value this method sets up for
            ' didChangeValue.
            Call UpdateLossFactor(didChangeValue, False)
        End If
    End Sub
    Public Property RestrictedArea() As Single
        Get
            RestrictedArea = mvarRestrictedArea
        End Get
        Set(ByVal Value As Single)
            mvarRestrictedArea = Value
            ' The square foot value is refreshed only when the units are recognised. Otherwise
            ' RestrictedAreaSqFt keeps its earlier value.
            If UnitsExist(mvarRestrictedAreaUnits) Then RestrictedAreaSqFt = mvarRestrictedArea * Units_Mod.Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
        End Set
    End Property
    Public Property ID() As Single
        Get
            ID = mvarID
        End Get
        Set(ByVal Value As Single)
            mvarID = Value
        End Set
    End Property
    ''' <summary>
    ''' Gives the Cv/Kv-Xt data set held by this valve. The copy routine fills it with CopyMeFrom
    ''' rather than replacing it.
    ''' </summary>
    Public Property UserCvKv_XtInfo() As RawDataSet
        Get
            UserCvKv_XtInfo = mvarUserCvKv_XtInfo
        End Get
        Set(ByVal Value As RawDataSet)
            mvarUserCvKv_XtInfo = Value
        End Set
    End Property
    Public Property IDUnits() As String
        Get
            IDUnits = mvarIDUnits
        End Get
        Set(ByVal Value As String)
            ' IDSolver is the diameter in feet, taken from whatever ID is stored at this moment.
            ' Setting ID afterwards does not refresh it.
            mvarIDUnits = Value
            If UnitsExist(mvarIDUnits) Then
                IDSolver = mvarID * Units_Mod.Convert_To_Feet(IDUnits)
                Call UpdateLossFactor(GlobalDeclarations.diaChangeEnum.diaInput, False)
            Else
                ' Unrecognised units zero the solver diameter and skip the loss factor update.
                IDSolver = 0.0#
            End If
        End Set
    End Property
    Public Property TransientSpecialCondition() As Integer
        Get
            TransientSpecialCondition = mvarTransientSpecialCondition
        End Get
        Set(ByVal Value As Integer)
            mvarTransientSpecialCondition = Value
            ' The value is mirrored to the parent junction whenever the valve has one, that is
            ' when ParentJctIndex is above 0.
            If ParentJctIndex > 0 Then JctObj(ParentJctIndex).TransientSpecialCondition = mvarTransientSpecialCondition
        End Set
    End Property
    Public Property RestrictedAreaUnits() As String
        Get
            RestrictedAreaUnits = mvarRestrictedAreaUnits
        End Get
        Set(ByVal Value As String)
            mvarRestrictedAreaUnits = Value
            ' As with RestrictedArea, the square foot value only changes when the units are
            ' recognised.
            If UnitsExist(mvarRestrictedAreaUnits) Then

                RestrictedAreaSqFt = mvarRestrictedArea * Units_Mod.Convert_To_Feet_Squared(mvarRestrictedAreaUnits)
            End If
        End Set
    End Property
    Public ReadOnly Property NumConstraints() As Integer
        Get
            NumConstraints = mvarNumConstraints
        End Get
    End Property
    ''' <summary>
    ''' The default property reads a name by one-based index. Any index at or below zero or above
    ''' the count returns an empty string instead of touching the array.
    ''' </summary>
    Default Public ReadOnly Property ConstraintName(ByVal Index As Integer) As String
        Get
            If GlobalDeclarations.EXE_Mode Then
                On Error Resume Next
            End If
            If Index <= 0 Or Index > mvarNumConstraints Then
                ConstraintName = ""
            Else

                ConstraintName = mvarConstraintName(Index)
            End If
        End Get
    End Property

#Region "Methods available"

    Public Property BaseAreaSqFt() As Single
        Get
            BaseAreaSqFt = mvarBaseAreaSqFt
        End Get
        Set(ByVal Value As Single)
            ' Only a real change stores the value and tells the valve the diameter changed.
            ' Writing the same area again causes no loss factor update.
            If mvarBaseAreaSqFt <> Value Then
                mvarBaseAreaSqFt = Value
                'Alert the valve that the diameter changed
                Call UpdateLossFactor(GlobalDeclarations.diaChangeEnum.diaInput, False)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the same rule as FLMultiplier: the stored value applies only under automated sizing and
    ''' only when positive, otherwise 1.0.
    ''' </summary>
    Public ReadOnly Property LossMultiplierValue() As Single
        Get
            If IsAutomatedSizingUsedAny() Then
                If mvarLossMultiplierValue > 0 Then LossMultiplierValue = mvarLossMultiplierValue Else LossMultiplierValue = 1.0#
            Else
                LossMultiplierValue = 1.0#
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both input change kinds return the user loss value and both solver kinds return the solver
    ''' value. Any other kind returns 0, the Single default.
    ''' </summary>
    Public ReadOnly Property LossValue(Optional ByVal diaChangeType As GlobalDeclarations.diaChangeEnum = GlobalDeclarations.diaChangeEnum.diaInput) As Single
        Get
            Select Case diaChangeType
                Case GlobalDeclarations.diaChangeEnum.diaInput, GlobalDeclarations.diaChangeEnum.diaInputReduced
                    LossValue = mvarUserLossValue
                Case GlobalDeclarations.diaChangeEnum.diaSolver, GlobalDeclarations.diaChangeEnum.diaSolverReduced
                    LossValue = mvarSolverLossValue
            End Select
        End Get
    End Property

    Public Property LossValueUser() As Single
        Get
            LossValueUser = mvarUserLossValue
        End Get
        Set(ByVal Value As Single)
            mvarUserLossValue = Value
            ' Setting the user value resets the solver value to match, so any solver-side
            ' adjustment made earlier is lost.
            mvarSolverLossValue = mvarUserLossValue
        End Set
    End Property

    Public Property LossMultipliers() As RawDataSet
        Get
            LossMultipliers = mvarLossMultipliers
        End Get
        Set(ByVal Value As RawDataSet)
            mvarLossMultipliers = Value
            ' Replacing the multiplier set recomputes the diameter unit factor, as the copy
            ' routine also does.
            SetLossMultDiamUnitFactor()
        End Set
    End Property

    Public Property BaseAreaType() As Integer 'override with new method 'CalcBaseArea' for other dia dependences
        Get
            BaseAreaType = mvarBaseAreaType
        End Get
        Set(ByVal Value As Integer)
            ' Each of the three base area setters reruns CalcBaseArea. Setting type, value and
            ' units one after another recalculates three times, with only the last run using all
            ' three new fields.
            mvarBaseAreaType = Value
            Call CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaValue() As Single
        Get
            BaseAreaValue = mvarBaseAreaValue
        End Get
        Set(ByVal Value As Single)
            ' The base area is recalculated from the new value and the current type and units.
            mvarBaseAreaValue = Value
            Call CalcBaseArea()
        End Set
    End Property

    Public Property BaseAreaUnits() As String
        Get
            BaseAreaUnits = mvarBaseAreaUnits
        End Get
        Set(ByVal Value As String)
            ' New units trigger a recalculation, which makes this the final step when type, value
            ' and units are all being set.
            mvarBaseAreaUnits = Value
            Call CalcBaseArea()
        End Set
    End Property

#End Region

#End Region

End Class
