' Copies pump-specific settings from another pump junction, and also maintains this pump's
' configuration list, its constraint-name list and its pipe-connection check. CopyJctTypeFrom runs
' in one of two modes. A negative CopyLevel copies only one configuration's curve constants plus
' the unit and reference settings. Otherwise it does a full copy: it empties the configurations
' through ClearConfigs, which releases their raw data file references, then rebuilds each
' configuration from the other pump's serialized text and registers a fresh reference. LoadFlag is
' forced on while values are assigned and is put back to the caller's value on both exit paths.
Option Strict Off
Option Explicit On

Partial Friend Class Pump

#Region " Public JctTypeData Properties "

#End Region

#Region " Public Pump-Specific Data Properties "

#End Region


#Region " Public CopyJctTypeFrom Method "
    ''' <summary>
    ''' Does nothing unless OtherJct is a pump junction. CopyLevel -3, for example, targets
    ''' configuration 3 of this pump, while 0 or any positive value runs the full copy.
    ''' </summary>
    Public Sub CopyJctTypeFrom(ByRef OtherJct As JunctionCommon, Optional ByVal CopyLevel As Integer = 0)
        'use this function to copy the component-specific data of one object to another object.
        'with a CopyLevel of 0 or more all data is copied, with a negative CopyLevel only the
        'curve constants of the pump configuration numbered -CopyLevel are copied

        '*note* do not copy name, number, or location info, only component-specific data

        If EXE_Mode Then On Error Resume Next

#Region " Copy022 "

        'copy from another junction of the same type to this junction
        If OtherJct.JctType = JunctionTypeEnum.PUMP Then
            Dim tmpString, val1 As String
            Dim val2 As Single
            Dim configIndex, rawDataIndex As Integer
            Dim tmpInt As Integer
            Dim index As Integer
            Dim i, k As Integer
            ' The caller's LoadFlag is saved here so both the early exit and the end of the full
            ' copy can restore it after setting it to True for the copy.
            Dim oldLoadFlag As Boolean = LoadFlag
            LoadFlag = True
            Dim OtherPump As Pump = OtherJct.JPump

            ' Negating CopyLevel gives a configuration number of 1 or more. A value above
            ' NumConfigs skips the copy but still restores LoadFlag.
            If CopyLevel < 0 Then
                'copy only the curve constants of one configuration
                configIndex = 0 - CopyLevel
                If Not (configIndex > NumConfigs) Then
                    ' The other junction is searched by this configuration's raw data file name. A
                    ' result of 0 or less means it has no matching raw data, and nothing at all is
                    ' copied.
                    rawDataIndex = OtherJct.GetRawDataConfigIndex(mvarPumpConfig(configIndex).RawDataFileName)
                    If rawDataIndex > 0 Then
                        ' The pressure, flow and power type and unit settings are copied ahead of
                        ' the curve constants, so this pump carries the same settings as the pump
                        ' the constants came from.
                        PressureType = OtherPump.PressureType
                        PressureUnits = OtherPump.PressureUnits
                        FlowType = OtherPump.FlowType
                        FlowUnits = OtherPump.FlowUnits
                        PowerType = OtherPump.PowerType
                        PowerUnits = OtherPump.PowerUnits
                        mvarPumpConfig(configIndex).CopyCurveConstantsFrom(OtherJct, rawDataIndex)
                        'reference properties
                        RefDensityType = OtherPump.RefDensityType
                        RefDensityUserValue = OtherPump.RefDensityUserValue
                        RefDensityUserUnits = OtherPump.RefDensityUserUnits
                        RefInletConditionsType = OtherPump.RefInletConditionsType
                        RefInletPressure = OtherPump.RefInletPressure
                        RefInletPressureUnits = OtherPump.RefInletPressureUnits
                        RefInletTemperature = OtherPump.RefInletTemperature
                        RefInletTemperatureUnits = OtherPump.RefInletTemperatureUnits
                    End If
                End If
                ' This path returns early and never reaches the restore at the end of the full
                ' copy, so LoadFlag must be reset here.
                LoadFlag = oldLoadFlag
                Exit Sub
            End If

            'copy ALL data except local name, number, location info
            PumpCategory = OtherPump.PumpCategory
            PumpType = OtherPump.PumpType
            UpstreamJctForTakeoffCalcs = OtherPump.UpstreamJctForTakeoffCalcs
            DownstreamJctForTakeoffCalcs = OtherPump.DownstreamJctForTakeoffCalcs
            DesignFlowHeadUnits = OtherPump.DesignFlowHeadUnits
            DesignFlowHead = OtherPump.DesignFlowHead
            Stagnation = OtherPump.Stagnation
            SlurryFlowType = OtherPump.SlurryFlowType
            SlurryDerateMethod = OtherPump.SlurryDerateMethod
            SlurryDeratePercentFines = OtherPump.SlurryDeratePercentFines

            SlurryDerateImpellerLink = OtherPump.SlurryDerateImpellerLink
            SlurryDerateImpellerSize = OtherPump.SlurryDerateImpellerSize
            SlurryDerateImpellerSizeUnits = OtherPump.SlurryDerateImpellerSizeUnits

            SlurryEffDeratingType = OtherPump.SlurryEffDeratingType
            SlurryEffDeratingValue = OtherPump.SlurryEffDeratingValue
            UserPumpCH = OtherPump.UserPumpCH
            UserPumpCQ = OtherPump.UserPumpCQ
            UserPumpCE = OtherPump.UserPumpCE
            PressureType = OtherPump.PressureType
            PressureUnits = OtherPump.PressureUnits
            FlowType = OtherPump.FlowType
            FlowUnits = OtherPump.FlowUnits
            PowerType = OtherPump.PowerType
            PowerUnits = OtherPump.PowerUnits

            'since this is a whole new object, start with the default configuration
            ClearConfigs()
            ' This must follow ClearConfigs, which sets CurrentConfig to 0. Reversing the two
            ' steps would lose the copied selection.
            CurrentConfig = OtherPump.CurrentConfig
            'copy all pump configurations
            For index = 1 To OtherPump.NumConfigs
                ' Each configuration is duplicated by text round trip: BuildData(9999) serializes
                ' the source and ParseData reads it into the newly added entry. The loop addresses
                ' mvarPumpConfig(index) directly, relying on ClearConfigs having emptied the list
                ' so the entry added on pass N sits at N.
                tmpString = OtherPump.PumpConfig(index).BuildData(9999)
                AddPumpConfig()
                'note: assume that the two objects are of the same version
                tmpInt = 2  'contains the version number
                ' k is the starting position passed to ParseData and is reset for every
                ' configuration, because each string is parsed from its beginning.
                k = 0
                mvarPumpConfig(index).ParseData(tmpString, tmpInt, k, JctTypeVerNum, i)
                ' A configuration naming a raw data file gets its own reference under this
                ' junction's number and the current scenario. This mirrors the
                ' RemoveRawDataReference in ClearConfigs. It is skipped when ParentJctIndex is 0
                ' or less, since there is then no junction number to register.
                If Not EmptyString(mvarPumpConfig(index).RawDataFileName) And ParentJctIndex > 0 Then
                    'need to create another reference to this file
                    tmpInt = RawDataManager.AddRawDataReference(mvarPumpConfig(index).RawDataFileName, JctObj(ParentJctIndex).Number, ScenarioMgr.CurrentNumber, 1)
                    ' A zero result from AddRawDataReference leaves no registered reference, so
                    ' the configuration is switched to "None" rather than keeping an unregistered
                    ' file name.
                    If tmpInt = 0 Then
                        'the ID doesn't have a file name -  this should not happen, protect it here
                        mvarPumpConfig(index).RawDataFileName = "None"
                    End If
                End If
            Next index


            'reference properties
            RefDensityType = OtherPump.RefDensityType
            RefDensityUserValue = OtherPump.RefDensityUserValue
            RefDensityUserUnits = OtherPump.RefDensityUserUnits
            RefInletConditionsType = OtherPump.RefInletConditionsType
            RefInletPressure = OtherPump.RefInletPressure
            RefInletPressureUnits = OtherPump.RefInletPressureUnits
            RefInletTemperature = OtherPump.RefInletTemperature
            RefInletTemperatureUnits = OtherPump.RefInletTemperatureUnits
            'starting conditions 
            Speed = OtherPump.Speed
            PumpState = OtherPump.PumpState
            ImpellerData = OtherPump.ImpellerData
            IntegralCheckValve = OtherPump.IntegralCheckValve
            'seal/drag
            CurrentSealDrag = OtherPump.CurrentSealDrag
            ' Zeroing the count first makes AddSealDrag fill positions 1..N in source order.
            ' Otherwise the copies would follow any seal/drag entries this pump already had.
            NumSealDrags = 0 'set to zero since we are about to duplicate them all
            For index = 1 To OtherPump.NumSealDrags
                val1 = OtherPump.SealDragName(index)
                val2 = OtherPump.SealDrag(index)
                tmpString = OtherPump.SealDragUnits(index)
                AddSealDrag(val1, val2, tmpString)
            Next index
            'shaft size etc
            ShaftSize = OtherPump.ShaftSize
            ShaftSizeUnits = OtherPump.ShaftSizeUnits
            MaxImpellerDia = OtherPump.MaxImpellerDia
            MinImpellerDia = OtherPump.MinImpellerDia
            MaxMinImpellerDiaUnits = OtherPump.MaxMinImpellerDiaUnits
            'automatic control info
            ControlType = OtherPump.ControlType
            ControlValue = OtherPump.ControlValue
            ControlUnits = OtherPump.ControlUnits
            ControlIfExceeded = OtherPump.ControlIfExceeded
            ControlPressureStagnation = OtherPump.ControlPressureStagnation
            RemoteJct = OtherPump.RemoteJct
            RemoteJctInOut = OtherPump.RemoteJctInOut
            ViscosityCorrection = OtherPump.ViscosityCorrection
            'efficiency data
            MaxEfficiencyType = OtherPump.MaxEfficiencyType
            MaxEfficiencyFlow = OtherPump.MaxEfficiencyFlow
            MaxEfficiencyFlowUnits = OtherPump.MaxEfficiencyFlowUnits
            RatedPumpSpeedRPM = OtherPump.RatedPumpSpeedRPM
            ThermalEffType = OtherPump.ThermalEffType
            ThermalPercentage = OtherPump.ThermalPercentage
            ThermalPercentageUnits = OtherPump.ThermalPercentageUnits
            NumPumps = OtherPump.NumPumps

            ' Optimization settings are copied by a separate routine, given the other junction's
            ' pump object.
            CopyOptimizationData(OtherJct.JPump)


            'qh curve constants 
            NPSHRefElevation = OtherPump.NPSHRefElevation
            NominalEfficiency = OtherPump.NominalEfficiency
            NominalEfficiencyUnits = OtherPump.NominalEfficiencyUnits
            NominalNPSH = OtherPump.NominalNPSH
            NominalNPSHUnits = OtherPump.NominalNPSHUnits
            ' This writes the backing field directly, so any logic in a BEP_Flow setter is not run
            ' during the copy.
            mvarBEP_Flow = OtherPump.BEP_Flow
            ' The motor and VFD efficiency data are cleared before CopyMeFrom fills them, so no
            ' entries from this pump's earlier data remain alongside the copied ones.
            ClearAllMotorAndVFDEffData(False)
            mvarMotorEfficiency.CopyMeFrom(OtherPump.MotorEfficiency)
            mvarVFDEfficiency.CopyMeFrom(OtherPump.VFDEfficiency)

            'transient data  
            PctDependentValues = OtherPump.PctDependentValues
            TransientSpecialCondition = OtherPump.TransientSpecialCondition
            RepeatTransient(0) = OtherPump.RepeatTransient(0)
            RepeatTransient(1) = OtherPump.RepeatTransient(1)
            AbsoluteTime = OtherPump.AbsoluteTime
            ' There are exactly two event/transient slots, 0 and 1. Each slot's event fields are
            ' copied, then its transient data is cleared and refilled from the matching source
            ' slot.
            For index = 0 To 1
                mvarEventParameter(index) = OtherPump.EventParameter(index)
                mvarEventOperator(index) = OtherPump.EventOperator(index)
                mvarEventValue(index) = OtherPump.EventValue(index)
                mvarEventValueUnits(index) = OtherPump.EventValueUnits(index)
                mvarEventFirstLocation(index) = OtherPump.EventFirstLocation(index)
                mvarEventFirstObject(index) = OtherPump.EventFirstObject(index)
                mvarEventSecondLocation(index) = OtherPump.EventSecondLocation(index)
                mvarEventSecondObject(index) = OtherPump.EventSecondObject(index)
                ClearAllTransientData(index, False)
                mvarTransientData(index).CopyMeFrom(OtherPump.TransientData(index))
            Next index

            'interpreted submerged pump input
            SubmergedPump = OtherPump.SubmergedPump
            SubmergedPumpSurfaceType = OtherPump.SubmergedPumpSurfaceType
            SubmergedPumpPressure = OtherPump.SubmergedPumpPressure
            SubmergedPumpPressureUnits = OtherPump.SubmergedPumpPressureUnits
            SubmergedPumpDepth = OtherPump.SubmergedPumpDepth
            SubmergedPumpDepthUnits = OtherPump.SubmergedPumpDepthUnits
            SubmergedPumpTemperature = OtherPump.SubmergedPumpTemperature
            SubmergedPumpTemperatureUnits = OtherPump.SubmergedPumpTemperatureUnits

            MinPumpSpeed = OtherPump.MinPumpSpeed
            PipingGroup = OtherPump.PipingGroup

            Periodic = OtherPump.Periodic
            ChoppedSine = OtherPump.ChoppedSine
            Frequency = OtherPump.Frequency
            Amplitude = OtherPump.Amplitude
            AmplitudeUnits = OtherPump.AmplitudeUnits

            TransientModel = OtherPump.TransientModel
            Inertia = OtherPump.Inertia
            InertiaUnits = OtherPump.InertiaUnits
            RatedSpeed = OtherPump.RatedSpeed

            FourQuadSource = OtherPump.FourQuadSource
            NumAngleIncr = OtherPump.NumAngleIncr
            FourQuadDataAngleType = OtherPump.FourQuadDataAngleType
            ' FourQuadData is copied by CopyMeFrom into the existing object rather than by
            ' assigning the other pump's object.
            FourQuadData.CopyMeFrom(OtherPump.FourQuadData)
            FourQuadRatedConditions = OtherPump.FourQuadRatedConditions
            FourQuadAutomaticSelection = OtherPump.FourQuadAutomaticSelection
            CloseVelocity = OtherPump.CloseVelocity
            CloseVelocityUnits = OtherPump.CloseVelocityUnits
            DeltaPressureType = OtherPump.DeltaPressureType
            DeltaPressure = OtherPump.DeltaPressure
            DeltaPressureUnits = OtherPump.DeltaPressureUnits
            BackwardsRotationAllowed = OtherPump.BackwardsRotationAllowed
            InertiaEstimate_RatedSpeed = OtherPump.InertiaEstimate_RatedSpeed
            InertiaEstimate_RatedHead = OtherPump.InertiaEstimate_RatedHead
            InertiaEstimate_RatedHeadUnits = OtherPump.InertiaEstimate_RatedHeadUnits
            InertiaEstimate_RatedFlow = OtherPump.InertiaEstimate_RatedFlow
            InertiaEstimate_RatedFlowUnits = OtherPump.InertiaEstimate_RatedFlowUnits
            InertiaEstimate_RatedEff = OtherPump.InertiaEstimate_RatedEff
            InertiaEstimate_RatedEffUnits = OtherPump.InertiaEstimate_RatedEffUnits
            InertiaEstimate_FluidDensity = OtherPump.InertiaEstimate_FluidDensity
            InertiaEstimate_FluidDensityUnits = OtherPump.InertiaEstimate_FluidDensityUnits
            InertiaEstimate_UseSystemProperties = OtherPump.InertiaEstimate_UseSystemProperties
            CalcPDAccHead = OtherPump.CalcPDAccHead
            PDAccHead_PumpType = OtherPump.PDAccHead_PumpType
            PDAccHead_C = OtherPump.PDAccHead_C
            PDAccHead_FluidType = OtherPump.PDAccHead_FluidType
            PDAccHead_K = OtherPump.PDAccHead_K
            PDAccHead_SpeedRPM = OtherPump.PDAccHead_SpeedRPM
            ReverseFlowAllowed = OtherPump.ReverseFlowAllowed
            RotationalInertiaType = OtherPump.RotationalInertiaType
            PD_FlowrateType = OtherPump.PD_FlowrateType
            PD_NumHeads = OtherPump.PD_NumHeads
            PD_SpeedRPM = OtherPump.PD_SpeedRPM
            PAT_CurveKnown = OtherPump.PAT_CurveKnown
            PAT_MinFlowrate = OtherPump.PAT_MinFlowrate
            PAT_MinFlowrateUnits = OtherPump.PAT_MinFlowrateUnits
            PAT_PumpSpeed = OtherPump.PAT_PumpSpeed
            PAT_TurbineSpeed = OtherPump.PAT_TurbineSpeed

            InertiaEstimate_FlowType = OtherPump.InertiaEstimate_FlowType
            InertiaEstimate_PressType = OtherPump.InertiaEstimate_PressType
            InertiaEstimate_isCustom = OtherPump.InertiaEstimate_isCustom
            InertiaEstimate_NumStages = OtherPump.InertiaEstimate_NumStages
            InertiaEstimate_ImpellerMax = OtherPump.InertiaEstimate_ImpellerMax
            InertiaEstimate_ImpellerActual = OtherPump.InertiaEstimate_ImpellerActual
            InertiaEstimate_ImpellerUnits = OtherPump.InertiaEstimate_ImpellerUnits

            FourQuadEntry_TransformType = OtherPump.FourQuadEntry_TransformType
            FourQuadEntry_TransformFlowType = OtherPump.FourQuadEntry_TransformFlowType
            FourQuadEntry_TransformFlow = OtherPump.FourQuadEntry_TransformFlow
            FourQuadEntry_TransformPressureType = OtherPump.FourQuadEntry_TransformPressureType
            FourQuadEntry_TransformPressure = OtherPump.FourQuadEntry_TransformPressure
            FourQuadEntry_TransformTestedOP = OtherPump.FourQuadEntry_TransformTestedOP

            PD_CylindersAreDoubleActing = OtherPump.PD_CylindersAreDoubleActing
            PD_CylinderArrangement = OtherPump.PD_CylinderArrangement
            PD_Bore = OtherPump.PD_Bore
            PD_BoreUnits = OtherPump.PD_BoreUnits
            PD_Stroke = OtherPump.PD_Stroke
            PD_StrokeUnits = OtherPump.PD_StrokeUnits
            PD_RodLength = OtherPump.PD_RodLength
            PD_RodLengthUnits = OtherPump.PD_RodLengthUnits
            PD_RodDiameter = OtherPump.PD_RodDiameter
            PD_RodDiameterUnits = OtherPump.PD_RodDiameterUnits
            PD_ClearanceVolume = OtherPump.PD_ClearanceVolume
            PD_ClearanceVolumeUnits = OtherPump.PD_ClearanceVolumeUnits
            PD_CrankEndClearanceVolume = OtherPump.PD_CrankEndClearanceVolume
            PD_CrankEndClearanceVolumeUnits = OtherPump.PD_CrankEndClearanceVolumeUnits
            SuctionValve_OpeningAngle = OtherPump.SuctionValve_OpeningAngle
            SuctionValve_ClosingAngle = OtherPump.SuctionValve_ClosingAngle
            DischargeValve_OpeningAngle = OtherPump.DischargeValve_OpeningAngle
            DischargeValve_ClosingAngle = OtherPump.DischargeValve_ClosingAngle
            PD_InitialCrankAngleOffset = OtherPump.PD_InitialCrankAngleOffset
            isValveTimingEstimated = OtherPump.isValveTimingEstimated
            ClearancePercent_ForValveTimingEstimate = OtherPump.ClearancePercent_ForValveTimingEstimate
            PressureRise_ForValveTimingEstimate = OtherPump.PressureRise_ForValveTimingEstimate
            PressureRiseUnits_ForValveTimingEstimate = OtherPump.PressureRiseUnits_ForValveTimingEstimate
            StartupSpeedType = OtherPump.StartupSpeedType
            SynchronousMotorSpeedRPM = OtherPump.SynchronousMotorSpeedRPM

            ' OtherPump is released here. LoadFlag is then set to False while
            ' UpdateControlSettings and InitializeSolverVariables run, and afterward it goes back
            ' to the value saved on entry.
            OtherPump = Nothing
            LoadFlag = False


            UpdateControlSettings()

            'This must be done when the jct type is READ
            InitializeSolverVariables(True)

            LoadFlag = oldLoadFlag

        End If
#End Region

    End Sub
#End Region


    ''' <summary>
    ''' Leaves a two-slot array, indices 0 and 1, with a count of 0. Entries are used from index 1
    ''' up to mvarNumConstraints.
    ''' </summary>
    Public Sub ClearConstraints()
        'resets all properties that have to do with constraints
        mvarNumConstraints = 0
        ReDim mvarConstraintName(1)
    End Sub

    ''' <summary>
    ''' Walks the configurations from last to first, releasing each one's raw data reference for
    ''' this junction and scenario when it names a file and the pump has a parent junction. It then
    ''' empties each slot, sets CurrentConfig and the count to 0, and shrinks the array to indices 0
    ''' and 1.
    ''' </summary>
    Public Sub ClearConfigs()
        'removes all pump configurations, resets back to the default configuration
        If EXE_Mode Then On Error Resume Next
        Dim PC As PumpConfig
        Dim index As Integer

        For index = mvarNumConfigs To 1 Step -1
            PC = mvarPumpConfig(index)
            If Not EmptyString(PC.RawDataFileName) And ParentJctIndex > 0 Then
                RawDataManager.RemoveRawDataReference(PC.RawDataFileName, JctObj(ParentJctIndex).Number, ScenarioMgr.CurrentNumber)
            End If
            PC = Nothing
            mvarPumpConfig(index) = Nothing
        Next index
        CurrentConfig = 0
        mvarNumConfigs = 0
        ReDim mvarPumpConfig(1)
    End Sub

    ''' <summary>
    ''' A Nothing or empty name is ignored. A whitespace-only name is still added, trimmed to an
    ''' empty string. For example, "  Max Flow " with two existing constraints is stored as "Max
    ''' Flow" at index 3.
    ''' </summary>
    Public Sub AddConstraint(ByRef Name As String)
        If EXE_Mode Then On Error Resume Next
        If String.IsNullOrEmpty(Name) Then Exit Sub
        mvarNumConstraints = mvarNumConstraints + 1
        ReDim Preserve mvarConstraintName(mvarNumConstraints)

        mvarConstraintName(mvarNumConstraints) = Name.Trim
    End Sub

    ''' <summary>
    ''' Removes an entry by moving the last name into its slot, so the order is not kept. With A, B,
    ''' C, deleting index 1 leaves C, B and a count of 2. Deleting the last entry copies it onto
    ''' itself before the count drops. When the count reaches 0 the array goes back to two empty
    ''' slots.
    ''' </summary>
    Public Sub DeleteConstraint(ByRef Index As Integer)
        If EXE_Mode Then On Error Resume Next
        mvarConstraintName(Index) = mvarConstraintName(mvarNumConstraints)
        mvarNumConstraints = mvarNumConstraints - 1
        If mvarNumConstraints > 0 Then
            ReDim Preserve mvarConstraintName(mvarNumConstraints)
        Else
            ReDim mvarConstraintName(1)
        End If
    End Sub

    ''' <summary>
    ''' A submerged pump passes only with exactly one pipe whose PipeNumber(1) is negative. A zero
    ''' fails the later first-pipe check and a positive value fails here. Any other pump needs
    ''' exactly two pipes whose numbers have opposite signs. For example, -3 and 5 give Sign sum 0
    ''' and pass, while 3 and 5 give 2 and fail. Each call also appends one "Pipe Connections"
    ''' property definition whose status reflects the result.
    ''' </summary>
    Public Function JctConnectionsOK(ByRef Parent As JunctionCommon) As Boolean
        'used to check to see if the user has attached the correct number of pipes to the pump

        JctConnectionsOK = True 'assume no problem
        If SubmergedPump Then 'only one pipe needed
            If Parent.NumberOfPipes <> 1 Then
                JctConnectionsOK = False
            End If
            'also make sure it is attached to a tank or infinite reservoir
            If Parent.PipeNumber(1) > 0 Then JctConnectionsOK = False
        Else
            If Parent.NumberOfPipes <> 2 Then JctConnectionsOK = False
            ' Two zero pipe numbers also give a Sign sum of 0. That case is rejected only by the
            ' following check that PipeNumber(1) is not 0.
            If System.Math.Sign(Parent.PipeNumber(1)) + System.Math.Sign(Parent.PipeNumber(2)) <> 0 Then JctConnectionsOK = False
        End If

        'actually, we want to also make sure that at least the first pipe is not a remote pipe
        If Parent.PipeNumber(1) = 0 Then JctConnectionsOK = False

        'just do the following to fill NumJctTypePipes
        If NumJctTypePipes <> Parent.NumberOfPipes Then NumJctTypePipes = Parent.NumberOfPipes

        'Here it is, a pump specific property definition
        mvarNumPropDefs = mvarNumPropDefs + 1
        ' mvarNumPropDefs is incremented before this write, so the entry goes into the next free
        ' slot. Repeated calls keep adding entries rather than updating an earlier one.
        mvarPropDefString(mvarNumPropDefs) = "Pipe Connections"
        If JctConnectionsOK Then
            mvarPropDefStatus(mvarNumPropDefs) = GlobalDeclarations.SolutionStatusEnum.complete
        Else
            mvarPropDefStatus(mvarNumPropDefs) = GlobalDeclarations.SolutionStatusEnum.incomplete
        End If
    End Function


End Class
