Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid.Classic
Imports Arrow.InstanceData

Partial Friend Class CheckValve

#Region "Variables"

    'relations
    Public Property CurveFitConstant(ByVal Index As Integer) As Single
        Get
            ' Error suppression is turned on only in EXE mode; elsewhere a runtime error in this
            ' getter reaches the caller.
            If EXE_Mode = True Then On Error Resume Next

            'this is the variable that needs to be set to zero if the index is out of bounds
            'but since the property name has the same name, the returnvalue will be zero if
            'nothing else is assigned to the variable in the property
            If (Index >= 0) And (Index < NumCurveFitConsts) Then
                CurveFitConstant = mvarCurveFitConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode = True Then On Error Resume Next

            ' Valid indices are 0 to NumCurveFitConsts - 1. An out-of-range index is ignored
            ' without an error, so the assignment is lost.
            If (Index >= 0) And (Index < NumCurveFitConsts) Then
                mvarCurveFitConstant(Index) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same rules as CurveFitConstant, but bounded by DecelNumCurveFitConsts.
    ''' </summary>
    Public Property DecelCurveFitConstant(ByVal Index As Integer) As Single
        Get
            If EXE_Mode = True Then On Error Resume Next

            'this is the variable that needs to be set to zero if the index is out of bounds
            'but since the property name has the same name, the returnvalue will be zero if
            'nothing else is assigned to the variable in the property
            If (Index >= 0) And (Index < DecelNumCurveFitConsts) Then
                DecelCurveFitConstant = mvarDecelCurveFitConstant(Index)
            End If
        End Get
        Set(ByVal Value As Single)
            If EXE_Mode = True Then On Error Resume Next

            If (Index >= 0) And (Index < DecelNumCurveFitConsts) Then
                mvarDecelCurveFitConstant(Index) = Value
            End If
        End Set
    End Property

    Public ReadOnly Property GetConstraintIndexForJunction(ByVal ConstraintName As String) As Integer
        Get
            If EXE_Mode = True Then On Error Resume Next

            Dim i As Integer
            GetConstraintIndexForJunction = 0
            ' Constraint names are read from index 1 up to mvarNumConstraints, so 0 can serve as
            ' not found. With no constraints or no match the result is 0, and with duplicate names
            ' the first one wins.
            For i = 1 To mvarNumConstraints
                If (mvarConstraintName(i) = ConstraintName) Then
                    GetConstraintIndexForJunction = i
                    Exit Property
                End If
            Next i
        End Get
    End Property

    Public Property OptimizeFlag() As Integer
        Get
            ' The getter has no error trap; only the setter suppresses errors in EXE mode.
            OptimizeFlag = mvarOptimizeFlag
        End Get
        Set(ByVal Value As Integer)
            If EXE_Mode = True Then On Error Resume Next
            mvarOptimizeFlag = Value
        End Set
    End Property

#End Region

#Region "Serialization Methods"

    Public Sub SetLoadFlagForObj(ByRef LoadFlagValue As Integer)
        LoadFlag = LoadFlagValue
    End Sub

#End Region

#Region "Solver Interface"

    Public Sub SetupInitialSolverData(ByRef SolverType As analysisTypeEnum)

        Dim i As Integer
        Dim BO As JunctionCommon
        Dim C As Single

        'In order to know whether or not to project a float into the future,
        'may need data from one iteration of calculation to the next

        'Do all of this in case, at the moment of the call this object has been disconnected on one side:
        C = 0.017453292

        '   Fixed a bug where the density units and values didn't do the inverse of description. 
        '   Fixed in both the Setup & Update call.

        'Setup the reference density if the valve is to adjust for density by Cv = Q/sqrt(Dp/Rd)
        If (ParentJctIndex > 0) Then

            BO = JctObj(ParentJctIndex)

            ' -1 marks no density correction. Any RefDensityType not listed leaves
            ' CurveRefDensitySolver as it was, and the whole block is skipped when ParentJctIndex
            ' is 0 or less.
            Select Case Me.RefDensityType
                Case refdensityEnum.NoCorrection
                    BO.CurveRefDensitySolver = -1.0!

                Case refdensityEnum.WaterAtSTP
                    ' This is the same lbm/ft3 basis the user value is converted to below.
                    BO.CurveRefDensitySolver = 62.375!

                Case refdensityEnum.UserSpecified
                    If (UnitsExist((RefDensityUserUnits))) Then
                        ' The user value is scaled into lbm/ft3. If the conversion factor were
                        ' 0.0624, a user value of 1000 would give 62.4.
                        BO.CurveRefDensitySolver = (RefDensityUserValue * Convert_To_lbm_ft3(RefDensityUserUnits))
                    Else
                        ' Without known units the user value cannot be converted, so it falls back
                        ' to no correction.
                        BO.CurveRefDensitySolver = -1.0!
                    End If
            End Select

            BO = Nothing
        End If

        'Each parameter needs two forms -- the (user) form with units, and the conversion into code-base units, that is
        'the units actually used by the functions in the solver.

        Me.DeltaPressureSolver = 0.0!
        ' DeltaPressureSolver was zeroed just above. Missing units, a non-Traditional inertia
        ' model or a constant pressure-drop type therefore all leave it at 0.
        If (UnitsExist((DeltaPressureUnits))) Then
            If (ValveInertiaModel = checkvalveInertiaType.Traditional) Then
                'that is, if modelling the inertial response using the traditional method
                Select Case DeltaPressureType
                    ' The constant type does nothing here, leaving the solver value at 0.
                    Case checkvaluedpEnum.constant
                    Case checkvaluedpEnum.uservalue
                        'convert the pressure drop to absolute (psia) and determine the flow via the table
                        Me.DeltaPressureSolver = (ConvertPressure(DeltaPressure, DeltaPressureUnits, "", -1))
                End Select
            End If
        End If

        'initial data: start with closed
        Me.CloseFlowrateSolver = 0.0!

        'Once the loss type has been determined, then initialize the loss coefficient
        'solver values.  This routine does whatever transforms are necessary, depending on
        'the loss type, so that the correct value is available to the solver kernel,
        'depending on the loss type.
        SetSolverLossValue(LossValueUser)

    End Sub


    Public Sub SetupTransientData(Optional ByRef ClearMessagesFlag As Boolean = True)

        Dim iLen As Integer
        Dim i As Integer

        'Do all of this in case, at the moment of the call this object has been disconnected on one side:
        Dim C As Single = 0.017453292

        'Each parameter needs two forms -- the (user) form with units, and the conversion
        'into code-base units, that is the units actually used by the functions in the solver.

        If (UnitsExist((DeltaPressureUnits))) Then
            ' Unlike the initial setup, DeltaPressureSolver is not reset here. When units are
            ' missing, the model is not Traditional or the type is constant, it keeps the value
            ' from the earlier setup.
            If (ValveInertiaModel = checkvalveInertiaType.Traditional) Then
                'that is, if modelling the inertial response using the traditional method
                Select Case DeltaPressureType
                    Case checkvaluedpEnum.constant
                    Case checkvaluedpEnum.uservalue
                        'convert the pressure drop to absolute (psia) and determine the flow via the table
                        Me.DeltaPressureSolver = (ConvertPressure(DeltaPressure, DeltaPressureUnits, "", -1))
                End Select
            End If
        End If

        'initial data for transient: start with closed
        CloseFlowrateSolver = 0.0!

    End Sub

    Public Sub TransientUpdate()

    End Sub

#End Region

#Region "Copy from data grid"

    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1FlexGridClassic) As Boolean
        'Copies the rows checked in the grid from the source junction's check valve to this check valve.
        'Both objects must be of the same type. SourceJct is the source, this valve is the target.

        'Returns a True if the new valve transient Loss Model does not match the original
        '  model used to generate the valve's loss vs opening data table during model setup
        'Does not copy the full state or properties of the checkvalve, only those that
        '  are copied using the Copy-From function in the Go WPF interface --
        '  i.e. the focus is on the data needed for the transient model.

        '********************************************************************************************
        'NOTE: This copy will copy all of the transient data (from the source to
        '       the target jct), EXCEPT for the Transient valve
        'area vs time, because SimStar will set this up during the valve's SetUpTransientData
        '********************************************************************************************

        'To copy all of the relevant data for variable surge analysis, including the trip configurations from source to target (this) junction.
        'Note:
        'Nov 4, 2005 - adding more checks on valve loss model data to raise error message
        Dim i As Integer
        Dim WaterDataFile As Integer
        Dim st1 As String
        Dim st2 As String
        Dim j As Integer

        ' In EXE mode a failing statement is skipped and the loop carries on, so no error reaches
        ' the caller and the fields after it are still copied.
        If EXE_Mode = True Then On Error Resume Next

        Dim ChangeFileName As Boolean
        ' LoadFlag is saved here and held True while fields are assigned. It is put back only at
        ' the very end, after CalcBaseArea has run with it False.
        ChangeFileName = LoadFlag

        LoadFlag = True
        ' The result starts False and only the two mismatch branches set it, never back to False.
        ' One mismatch in either series is enough to return True.
        CopyJctTypeDataFromGrid = False

        With SourceJct.JCheckValve

            'COpy the jct data from the grid code in this region here:

            For i = 0 To GEGrid.Rows - 1

                ' Only rows ticked in column 1 are copied. RowData picks the field group, and any
                ' other value falls to Case Else and copies nothing.
                If (GEGrid.Cell(CellPropertySettings.flexcpChecked, i, 1) = CellCheckedSettings.flexChecked) Then

                    Select Case GEGrid.RowData(i)

                        Case jctcheckvalvelistItems.jctcheckvalvelistInertiaModel
                            Me.ValveInertiaModel = .ValveInertiaModel

                        ' Any one of these three rows copies the whole loss block: curve fit, loss
                        ' value, reference density and raw data file name. Ticking all three
                        ' repeats the same copy.
                        Case jctcheckvalvelistItems.jctcheckvalvelistLossType, jctcheckvalvelistItems.jctcheckvalvelistLossValue, jctcheckvalvelistItems.jctcheckvalvelistRefDensity

                            Me.LossType = .LossType
                            Me.PressureType = .PressureType
                            Me.FlowType = .FlowType
                            Me.PressureUnits = .PressureUnits
                            Me.FlowUnits = .FlowUnits
                            Me.MaxGraphX = .MaxGraphX
                            Me.CurveFitType = .CurveFitType
                            Me.NumCurveFitConsts = .NumCurveFitConsts

                            ' This writes the backing array directly, so the bounds check in
                            ' CurveFitConstant is bypassed. NumCurveFitConsts was set first, so
                            ' the loop runs over the source's count; for example, 4 constants copy
                            ' indices 0 to 3.
                            For j = 0 To Me.NumCurveFitConsts - 1
                                mvarCurveFitConstant(j) = .CurveFitConstant(j)
                            Next j

                            Me.LossValueUser = .LossValueUser

                            ' LossType here is Me.LossType, already overwritten from the source
                            ' above. So the reference density is copied only when the source's
                            ' loss type is ReadValue; otherwise it is reset to NoCorrection with
                            ' units "None".
                            Select Case LossType
                                Case lossvaluetypeEnum.ReadValue
                                    Me.RefDensityType = .RefDensityType
                                    Me.RefDensityUserValue = .RefDensityUserValue
                                    Me.RefDensityUserUnits = .RefDensityUserUnits
                                Case Else
                                    Me.RefDensityType = refdensityEnum.NoCorrection
                                    Me.RefDensityUserUnits = "None"
                            End Select

                            With JctObj(Me.ParentJctIndex)

                                'fix raw data file name management bug
                                'NOTE -- cp-from & cv vs dpressure chart do not appear to have worked for this valve previously
                                'TFS D0014258
                                'Verify cv vs dp data file before copying data into the destination jct.
                                'If the file does not exist SimStar will prompt the user about the bad data file
                                'and set the raw data file name to "None".

                                If .RawDataFileName <> SourceJct.RawDataFileName Then

                                    ' An empty old name holds no reference, so only a non-empty
                                    ' one is released. Removing it before adding the new one keeps
                                    ' the old file's reference from outliving the change.
                                    If Not (EmptyString(.RawDataFileName)) Then
                                        ComponentData.RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ComponentData.ScenarioMgr.CurrentNumber)
                                    End If

                                    .RawDataFileName = SourceJct.RawDataFileName

                                    If Not (EmptyString(.RawDataFileName)) Then
                                        WaterDataFile = ComponentData.RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ComponentData.ScenarioMgr.CurrentNumber, BaseJctDetails.itemtypeEN.NJEfpCheckvalve)
                                        ' A return of 0 means the reference was not added. The
                                        ' name then becomes "None" rather than keeping a file name
                                        ' that failed to register.
                                        If (WaterDataFile = 0) Then
                                            .RawDataFileName = "None"
                                        End If
                                    End If
                                End If

                            End With

                        Case jctcheckvalvelistItems.jctcheckvalvelistBaseArea
                            Me.BaseAreaType = .BaseAreaType
                            Me.BaseAreaValue = .BaseAreaValue
                            Me.BaseAreaUnits = .BaseAreaUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistLossMultipliers
                            ' The target's multipliers are cleared before the source's are copied
                            ' in. SetLossMultDiamUnitFactor runs only after the copy, so it sees
                            ' the new set.
                            ClearAllLossMultipliers(False)
                            mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                            SetLossMultDiamUnitFactor()

                        Case jctcheckvalvelistItems.jctcheckvalvelistCdA
                            Me.RestrictedArea = .RestrictedArea
                            ' Only these units are trimmed of surrounding spaces; other unit
                            ' strings are copied as they are.
                            Me.RestrictedAreaUnits = .RestrictedAreaUnits.Trim

                        Case jctcheckvalvelistItems.jctcheckvalvelistDeltaPressure
                            Me.DeltaPressureType = .DeltaPressureType
                            Me.DeltaPressure = .DeltaPressure
                            Me.DeltaPressureUnits = .DeltaPressureUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistFD
                            Me.FD = .FD

                        Case jctcheckvalvelistItems.jctcheckvalvelistFL
                            Me.FL = .FL

                        Case jctcheckvalvelistItems.jctcheckvalvelistID
                            Me.ID = .ID
                            Me.IDUnits = .IDUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistOptFlag

                            Me.OptimizeFlag = .OptimizeFlag

                        Case jctcheckvalvelistItems.jctcheckvalvelistTransientSpecialCondition
                            Me.TransientSpecialCondition = .TransientSpecialCondition

                        ' Me.LossType is compared as it stands when this row is reached. If a loss
                        ' type row came earlier in the grid, it already holds the source's type
                        ' and the check passes. Only the first Y unit of the series is tested, and
                        ' only an exact "Percent" skips the check.
                        Case jctcheckvalvelistItems.jctcheckvalvelistOpenTransientData
                            'Correcting this check to verify that the 
                            'loss model of the source valve matches the loss model of the data it
                            'brings over to this valve's trannsient data

                            'Changed this check to only look at the loss model type for the first set of transient solution points
                            'If the transient Y variable is a "Percent Open" then do not check against the loss model
                            '  since there is not a direct relationship between the transient data and the loss model
                            'Reset the PctDepValuesFlag if the model is not checked because for a % open based transient
                            '  the Pct Dep Values are always true.
                            If (Me.LossType <> .LossType) And .TransientData(TransientValveSeriesEnum.TransOpenValveSeries).YUnits(1) <> "Percent" Then
                                'The transient data that is being copied into this valve has a Loss Model Type 
                                'that does not match that of the destination valve.
                                'Add a user error and load flag and set the message string to sting to log the error.
                                If (Me.LossType = lossvaluetypeEnum.ReadTSOR) Then
                                    ' st1 and st2 are set only for ReadTSOR, ReadKv and CurveFitK.
                                    ' For any other loss type the string keeps its value from an
                                    ' earlier row, or is Nothing and prints empty.
                                    st1 = "Cv Constant"
                                ElseIf (Me.LossType = lossvaluetypeEnum.ReadKv) Then
                                    st1 = "Kv Constant"
                                ElseIf (Me.LossType = lossvaluetypeEnum.CurveFitK) Then
                                    st1 = "K Constant"
                                End If

                                If (.LossType = lossvaluetypeEnum.ReadTSOR) Then
                                    st2 = "Cv Constant"
                                ElseIf (.LossType = lossvaluetypeEnum.ReadKv) Then
                                    st2 = "Kv Constant"
                                ElseIf (.LossType = lossvaluetypeEnum.CurveFitK) Then
                                    st2 = "K Constant"
                                End If

                                JctObj(Me.ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(Me.ParentJctIndex).Number) & " - New Valve transient Loss Model (" & st2 & ") does not match original Valve Loss Model (" & st1 & ").")
                                JctObj(Me.ParentJctIndex).AddStringToErrorArray("  -- Set the transient Loss Model for J" & ToSTR(JctObj(Me.ParentJctIndex).Number) & " by selecting the correct Valve Loss Model")
                                JctObj(Me.ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & ToSTR(JctObj(Me.ParentJctIndex).Number) & " Loss Model.")
                                ' On a mismatch the open series is left as it was and three lines
                                ' are logged on the parent junction. The function then returns
                                ' True, but the remaining ticked rows are still copied.
                                CopyJctTypeDataFromGrid = True
                            Else
                                ' The target series is cleared before the copy. PctDependentValues
                                ' comes from the same source in both the open and close branches,
                                ' so either branch leaves the same value.
                                Call Me.ClearAllTransientData(TransientValveSeriesEnum.TransOpenValveSeries, False)
                                Me.TransientData(TransientValveSeriesEnum.TransOpenValveSeries).CopyMeFrom(.TransientData(TransientValveSeriesEnum.TransOpenValveSeries))
                                Me.PctDependentValues = .PctDependentValues

                            End If

                        Case jctcheckvalvelistItems.jctcheckvalvelistCloseTransientData
                            'Correcting this check to verify that the 
                            'loss model of the source valve matches the loss model of the data it
                            'brings over to this valve's trannsient data

                            'Changed this check to only look at the loss model type for the first set of transient solution points
                            'If the transient Y variable is a "Percent Open" then do not check against the loss model
                            '  since there is not a direct relationship between the transient data and the loss model
                            'Reset the PctDepValuesFlag if the model is not checked because for a % open based transient
                            '  the Pct Dep Values are always true.
                            If (Me.LossType <> .LossType) And .TransientData(TransientValveSeriesEnum.TransCloseValveSeries).YUnits(1) <> "Percent" Then
                                'The transient data that is being copied into this valve has a Loss Model Type 
                                'that does not match that of the destination valve.
                                'Add a user error and load flag and set the message string to sting to log the error.
                                If (Me.LossType = lossvaluetypeEnum.ReadTSOR) Then
                                    st1 = "Cv Constant"
                                ElseIf (Me.LossType = lossvaluetypeEnum.ReadKv) Then
                                    st1 = "Kv Constant"
                                ElseIf (Me.LossType = lossvaluetypeEnum.CurveFitK) Then
                                    st1 = "K Constant"
                                End If

                                If (.LossType = lossvaluetypeEnum.ReadTSOR) Then
                                    st2 = "Cv Constant"
                                ElseIf (.LossType = lossvaluetypeEnum.ReadKv) Then
                                    st2 = "Kv Constant"
                                ElseIf (.LossType = lossvaluetypeEnum.CurveFitK) Then
                                    st2 = "K Constant"
                                End If

                                JctObj(Me.ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(Me.ParentJctIndex).Number) & " - New Valve transient Loss Model (" & st2 & ") does not match original Valve Loss Model (" & st1 & ").")
                                JctObj(Me.ParentJctIndex).AddStringToErrorArray("  -- Set the transient Loss Model for J" & ToSTR(JctObj(Me.ParentJctIndex).Number) & " by selecting the correct Valve Loss Model")
                                JctObj(Me.ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & ToSTR(JctObj(Me.ParentJctIndex).Number) & " Loss Model.")
                                ' Same rule as the open series: the close series is not copied,
                                ' three lines are logged, and True is returned.
                                CopyJctTypeDataFromGrid = True
                            Else
                                Call Me.ClearAllTransientData(TransientValveSeriesEnum.TransCloseValveSeries, False)
                                Me.TransientData(TransientValveSeriesEnum.TransCloseValveSeries).CopyMeFrom(.TransientData(TransientValveSeriesEnum.TransCloseValveSeries))
                                Me.PctDependentValues = .PctDependentValues
                            End If

                        Case jctcheckvalvelistItems.jctcheckvalvelistCloseVelocity
                            Me.CloseVelocity = .CloseVelocity
                            Me.CloseVelocityUnits = .CloseVelocityUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistAllowOpen
                            Me.AllowOpenInTransient = .AllowOpenInTransient

                        Case jctcheckvalvelistItems.jctcheckvalvelistDynamicPerfDataType
                            Me.PerformanceDataType = .PerformanceDataType

                        Case jctcheckvalvelistItems.jctcheckvalvelistDynamicMinVelocity
                            'revised variable naming - see Version History.txt file for details.
                            MinFullOpenVelocityUser = .MinFullOpenVelocityUser
                            MinFullOpenVelocityUserUnits = .MinFullOpenVelocityUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistDynamicPerfCalcInterval
                            Me.DecelWindowSize = .DecelWindowSize

                        Case jctcheckvalvelistItems.jctcheckvalvelistDynamicPerfDataSource
                            Me.DynamicPerformanceDataSource = .DynamicPerformanceDataSource

                        Case jctcheckvalvelistItems.jctcheckvalvelistUserDynamicPerfData
                            Me.DecelCurveFitType = .DecelCurveFitType
                            Me.DecelNumCurveFitConsts = .DecelNumCurveFitConsts

                            ' This goes through the DecelCurveFitConstant setter, which ignores
                            ' indices at or beyond DecelNumCurveFitConsts. That count was just
                            ' copied, so every index in this loop is in range.
                            For k As Integer = 0 To Me.DecelNumCurveFitConsts - 1
                                Me.DecelCurveFitConstant(k) = .DecelCurveFitConstant(k)
                            Next k

                            Me.DecelMaxGraphX = .DecelMaxGraphX
                            Me.DecelUserRawData.CopyMeFrom(.DecelUserRawData)

                        Case jctcheckvalvelistItems.jctcheckvalvelistDistanceToCG
                            Me.LengthToCGUser = .LengthToCGUser
                            Me.LengthToCGUserUnits = .LengthToCGUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistDiskArea
                            'revised variable naming - see Version History.txt file for details.
                            Me.DiskAreaUser = .DiskAreaUser
                            Me.DiskAreaUserUnits = .DiskAreaUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistDiskWeight
                            'revised variable naming - see Version History.txt file for details.
                            Me.DiskWeightUser = .DiskWeightUser
                            Me.DiskWeightUserUnits = .DiskWeightUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistDiskInertia
                            'revised variable naming - see Version History.txt file for details.
                            Me.DiskInertiaUser = .DiskInertiaUser
                            Me.DiskInertiaUserUnits = .DiskInertiaUserUnits

                        ' This row and the translational one below copy the same three fluid-mass
                        ' fields, so ticking either gives the same result.
                        Case jctcheckvalvelistItems.jctcheckvalvelistValveDisplacedFluidMass
                            'TFS D0017582
                            Me.FluidMassType = .FluidMassType
                            Me.FluidMassUser = .FluidMassUser
                            Me.FluidMassUserUnits = .FluidMassUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistCWDistanceToCG
                            Me.LeverCGLocationUser = .LeverCGLocationUser
                            Me.LeverCGLocationUserUnits = .LeverCGLocationUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistCWTotalWeight
                            'revised variable naming - see Version History.txt file for details.
                            Me.LeverTotalWeightUser = .LeverTotalWeightUser
                            Me.LeverTotalWeightUserUnits = .LeverTotalWeightUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistCWTotalInertia
                            'revised variable naming - see Version History.txt file for details.
                            Me.LeverTotalInertiaUser = .LeverTotalInertiaUser
                            Me.LeverTotalInertiaUserUnits = .LeverTotalInertiaUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistCWLeverAngle
                            Me.LeverAngle = .LeverAngle

                        Case jctcheckvalvelistItems.jctcheckvalvelistFullOpenAngle
                            Me.ThetaMin = .ThetaMin

                        Case jctcheckvalvelistItems.jctcheckvalvelistFullClosedAngle
                            Me.ThetaMax = .ThetaMax

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveCvVsTheta
                            ValveLossVsTheta.CopyMeFrom(.ValveLossVsTheta)

                        Case jctcheckvalvelistItems.jctcheckvalvelistSpringConstant
                            'Adding spring constant field to this copy-from
                            Me.SpringConstantUser = .SpringConstantUser
                            Me.SpringConstantUserUnits = .SpringConstantUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveClosedSpringTorque
                            'Adding spring torque field to this copy-from
                            Me.ValveClosedTorqueUser = .ValveClosedTorqueUser
                            Me.ValveClosedTorqueUserUnits = .ValveClosedTorqueUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveOrientation
                            ' The rotational orientation row copies both the type and the angle.
                            ValveOrientationType = .ValveOrientationType
                            ValveOrientationAngle = .ValveOrientationAngle

                        Case jctcheckvalvelistItems.jctcheckvalvelistMaxTravelLength
                            Me.MaxTravelLengthUser = .MaxTravelLengthUser
                            Me.MaxTravelLengthUserUnits = .MaxTravelLengthUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistDiskArea_Trans
                            Me.DiskAreaUser_Trans = .DiskAreaUser_Trans
                            Me.DiskAreaUserUnits_Trans = .DiskAreaUserUnits_Trans

                        Case jctcheckvalvelistItems.jctcheckvalvelistDiskWeight_Trans
                            Me.DiskWeightUser_Trans = .DiskWeightUser_Trans
                            Me.DiskWeightUserUnits_Trans = .DiskWeightUserUnits_Trans

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveDisplacedFluidMass_Trans
                            '**** the key to adding this to the grid lists was to make sure the option
                            '     checkboxes are added in code to the row for the tem (WIN_GEData module)
                            'TFS D0017582
                            Me.FluidMassType = .FluidMassType
                            Me.FluidMassUser = .FluidMassUser
                            Me.FluidMassUserUnits = .FluidMassUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveCvVsLength
                            Me.ValveLossVsTranslation.CopyMeFrom(.ValveLossVsTranslation)

                        Case jctcheckvalvelistItems.jctcheckvalvelistSpringConstant_Trans
                            Me.SpringConstantUser_Trans = .SpringConstantUser_Trans
                            Me.SpringConstantUserUnits_Trans = .SpringConstantUserUnits_Trans

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveClosedSpringForce
                            'Adding spring force field to this copy-from
                            Me.ValveClosedForceUser = .ValveClosedForceUser
                            Me.ValveClosedForceUserUnits = .ValveClosedForceUserUnits

                        Case jctcheckvalvelistItems.jctcheckvalvelistValveOrientation_Trans
                            ' The translational orientation row copies only the angle and leaves
                            ' ValveOrientationType as it was.
                            Me.ValveOrientationAngle = .ValveOrientationAngle

                        Case Else

                    End Select

                End If
            Next i

        End With

        ' CalcBaseArea runs on every call, whichever rows were ticked, so the base area is
        ' recomputed from the values as they stand after the copy.
        LoadFlag = False
        CalcBaseArea()
        LoadFlag = ChangeFileName

    End Function

#End Region

End Class
