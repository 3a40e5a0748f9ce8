Option Strict Off
Option Explicit On

Partial Friend Class Pump

    Inherits CodeBase.PumpCommon

#Region "   copy data from one pump to others"
    ''' <summary>
    ''' Me is the pump receiving the copy, and SourceJct.JPump supplies the values. Only grid rows
    ''' whose column-1 box is checked are copied, one settings group per row, in row order. The
    ''' method returns a boxed Boolean that is True when a warning was added to the parent
    ''' junction's error list. The closing updates run even when no row is checked.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Object
        'copies the data from the first selected object in the grid to all other selected items
        Dim i As Int32
        Dim TempString As String
        ' In EXE_Mode a failing statement is skipped and the copy carries on, so the target can
        ' end up with only part of a group. Outside EXE_Mode the error leaves the method, with the
        ' rows before it already applied.
        If EXE_Mode Then On Error Resume Next
        Dim RowNdx As Int32
        Dim ErrorOccurred As Boolean = False
        Dim ConfigIndex As Int32
        Dim ErrorCode As Int32
        Dim ParseFlag As Int32
        Dim ConfigData As String

        Dim FirstFound As Boolean = True
        Dim TempBool As Boolean = True
        Dim OriginalPumpModelsDiffer As Boolean = False
        Dim RawDataModelsDiffer As Boolean = False

        Dim SourcePump As Pump = SourceJct.JPump ' this JctPump where the copy data will come from
        For RowNdx = 0 To GEGrid.Rows - 1
            'find the pump model
            If Not GEGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, RowNdx, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then Continue For

            ' RowData holds a jctpumplistItems value; rows whose value has no Case are passed
            ' over. Because rows run top to bottom, a later row can overwrite a field set by an
            ' earlier one, for example Stagnation from the model rows and again from the
            ' StagStaticRise row.
            Select Case GEGrid.RowData(RowNdx)
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPumpType, CodeBase.Pump.jctpumplistItems.jctpumplistPumpConstants, CodeBase.Pump.jctpumplistItems.jctpumplistCurrentConfig, CodeBase.Pump.jctpumplistItems.jctpumplistAllConfigs, CodeBase.Pump.jctpumplistItems.jctpumplistRefDensity, CodeBase.Pump.jctpumplistItems.jctpumplistRefInletConditions
                    'This is a special case where the data is set when the pump model is set
                    If SourcePump.PumpCategory = GlobalDeclarations.pumpCategoryEnum.PositiveDisplacement Then
                        ' Speed and ImpellerData are reset to -1 and 1001 only when the model
                        ' changes, and before PumpType is assigned. A target already of the same
                        ' type keeps its own speed and impeller values.
                        If Not PumpType = SourcePump.PumpType Then
                            Speed = -1.0#
                            ImpellerData = 1001.0#
                        End If
                        PumpCategory = SourcePump.PumpCategory
                        PumpType = SourcePump.PumpType
                        DesignFlowHeadUnits = SourcePump.DesignFlowHeadUnits
                        DesignFlowHead = SourcePump.DesignFlowHead
                        NominalEfficiency = SourcePump.NominalEfficiency
                        NominalEfficiencyUnits = SourcePump.NominalEfficiencyUnits
                        NominalNPSH = SourcePump.NominalNPSH
                        NominalNPSHUnits = SourcePump.NominalNPSHUnits

                        ' PressureType here is still the target's own value, since this branch
                        ' does not copy it from the source. It decides whether the inlet-condition
                        ' or the density reference falls back to its default.
                        If PressureType = GlobalDeclarations.PressureTypeEnum.IsAbsolutePressure Then
                            RefInletConditionsType = GlobalDeclarations.refInletConditionsEnum.ISO
                            RefInletPressureUnits = "None"
                            RefInletTemperatureUnits = "None"
                        Else
                            RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection
                            RefDensityUserUnits = "None"
                        End If
                    Else
                        '-------------------------------------------------
                        'This is where we handle coping Pump Configurations over from one pump to another
                        If SourcePump.PumpType = 0 Then
                            'This Pump Type has Pump Configurations so we copy those from the first selected pump to each of the selected pumps.
                            If Not PumpType = SourcePump.PumpType Then
                                ' With a differing model the source's Speed and ImpellerData come
                                ' over; a target of the same model keeps its own.
                                Speed = SourcePump.Speed : ImpellerData = SourcePump.ImpellerData
                            End If

                            'these set proc handle checking to see if data is valid to be set in configurations as needed
                            ClearConfigs()

                            ' Category and type are assigned before the pressure, flow and power
                            ' settings and before the configurations are rebuilt, so those later
                            ' setters run with the new model already in place.
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PressureType = SourcePump.PressureType
                            PressureUnits = SourcePump.PressureUnits
                            FlowType = SourcePump.FlowType
                            FlowUnits = SourcePump.FlowUnits

                            PowerType = SourcePump.PowerType
                            PowerUnits = SourcePump.PowerUnits

                            ' Stagnation copied here is overridden at the end of this Case when
                            ' the category is VFD-driven.
                            Stagnation = SourcePump.Stagnation

                            ' PumpCategory now equals the source's. The takeoff junction links are
                            ' kept only for the takeoff/feed category and reset to -1 for every
                            ' other.
                            If Not PumpCategory = GlobalDeclarations.pumpCategoryEnum.MultistageWithTakeoff Then
                                UpstreamJctForTakeoffCalcs = -1 : DownstreamJctForTakeoffCalcs = -1
                            End If

                            'this makes one configuration have the exact performance data as the one that it is being copied from
                            '-------
                            'NOTE:  Be sure to modify the function CurveFitCompare, if any pump data variables are changed or added.
                            '       That function compares for equality of data of two pumps using the curvefit performance data.
                            '-------

                            CurrentConfig = SourcePump.CurrentConfig

                            ' ClearConfigs above empties the list, so each AddPumpConfig leaves
                            ' the new entry at the same index ConfigIndex it is read back from. A
                            ' source with zero configurations leaves the target with none.
                            For ConfigIndex = 1 To SourcePump.NumConfigs
                                With SourcePump.PumpConfig(ConfigIndex)
                                    ' The source configuration is written out as text and parsed
                                    ' into a configuration added to this pump. The target's
                                    ' configurations are therefore built from that text, not taken
                                    ' from the source's instances.
                                    ConfigData = .BuildData(9999)
                                    AddPumpConfig()
                                    ' ErrorCode and ParseFlag are set to 2 and 0 inside the loop
                                    ' rather than once, so every configuration is parsed with the
                                    ' same starting values.
                                    ErrorCode = 2 : ParseFlag = 0
                                    mvarPumpConfig(ConfigIndex).ParseData(ConfigData, ErrorCode, ParseFlag, JctTypeVerNum, i)

                                    'now add rawdata reference to this rawdatafilename if it has one
                                    If EmptyString(mvarPumpConfig(ConfigIndex).RawDataFileName) Then Continue For
                                    ' Only configurations that name a raw data file get this far;
                                    ' the Continue For above moves to the next configuration, not
                                    ' the next grid row.
                                    Dim JctNumber As Int32
                                    ' A pump not attached to a junction (ParentJctIndex 0 or less)
                                    ' registers its reference under junction number 0.
                                    If ParentJctIndex <= 0 Then JctNumber = 0 Else JctNumber = JctObj(ParentJctIndex).Number
                                    ' The reference is registered for the current scenario. When
                                    ' the manager returns 0 no reference was added, and the target
                                    ' configuration's file name is set to "None".
                                    Dim DataSetIsUnique As Int32 = ComponentData.RawDataManager.AddRawDataReference(mvarPumpConfig(ConfigIndex).RawDataFileName, JctNumber, ComponentData.ScenarioMgr.CurrentNumber, 1)
                                    If DataSetIsUnique = 0 Then mvarPumpConfig(ConfigIndex).RawDataFileName = "None" 'If DataSetIsUnique is zero then RawData was not unique and did not get a reference added
                                End With
                            Next ConfigIndex


                            ' PressureType was copied from the source above, so the reference
                            ' block copied is the one the source uses; the target's other block is
                            ' left as it was.
                            If PressureType = GlobalDeclarations.PressureTypeEnum.IsAbsolutePressure Then
                                'setup the reference conditions data
                                RefInletConditionsType = SourcePump.RefInletConditionsType
                                RefInletPressure = SourcePump.RefInletPressure
                                RefInletTemperature = SourcePump.RefInletTemperature
                                RefInletPressureUnits = SourcePump.RefInletPressureUnits
                                RefInletTemperatureUnits = SourcePump.RefInletTemperatureUnits
                            Else
                                'setup the reference density
                                RefDensityType = SourcePump.RefDensityType
                                RefDensityUserValue = SourcePump.RefDensityUserValue
                                RefDensityUserUnits = SourcePump.RefDensityUserUnits
                            End If

                        Else
                            'This is some other Pump Type that does not have Pump Configurations
                            If Not PumpType = SourcePump.PumpType Then
                                ' Same rule as the PD branch: Speed and ImpellerData are reset
                                ' only on a model change, and before PumpType is set.
                                Speed = -1.0# : ImpellerData = 1001.0#
                            End If
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            DesignFlowHeadUnits = SourcePump.DesignFlowHeadUnits
                            DesignFlowHead = SourcePump.DesignFlowHead
                            NominalEfficiency = SourcePump.NominalEfficiency
                            NominalEfficiencyUnits = SourcePump.NominalEfficiencyUnits
                            NominalNPSH = SourcePump.NominalNPSH
                            NominalNPSHUnits = SourcePump.NominalNPSHUnits

                            ' As in the PD branch, the target's own PressureType picks which
                            ' reference block falls back to defaults.
                            If PressureType = GlobalDeclarations.PressureTypeEnum.IsAbsolutePressure Then
                                RefInletConditionsType = GlobalDeclarations.refInletConditionsEnum.ISO
                                RefInletPressureUnits = "None"
                                RefInletTemperatureUnits = "None"
                            Else
                                RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection
                                RefDensityUserUnits = "None"
                            End If
                        End If
                    End If

                    'since these values are set when the pump type is assigned then use the set procedure to do it here
                    If PumpCategory = PumpCategoryEnum.PumpCategoryElectricMotorDrivenWithVFD Then
                        Stagnation = 1 : ThermalEffType = 0 : IntegralCheckValve = False
                    End If
                    ' SlurryFlowType is copied by the model rows, the design flow row and the
                    ' control setting row, so checking any one of them brings it over.
                    SlurryFlowType = SourcePump.SlurryFlowType

                ' The PD rows below all follow one pattern. The PD field is copied whatever the
                ' source type is. The source's category, type and PD_FlowrateType are pulled over
                ' only when the source is positive displacement and the target is not yet that
                ' type, so a matching target keeps its own PD_FlowrateType.
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDNumHeads
                    ' This is a special case where the data is set when the NumHeads is set
                    PD_NumHeads = SourcePump.PD_NumHeads
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDSpeedRPM
                    ' This is a special case where the data is set when the SpeedRPM is set
                    PD_SpeedRPM = SourcePump.PD_SpeedRPM
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDBore
                    ' This is a special case where the data is set when the Bore is set.  Bore also Units
                    PD_Bore = SourcePump.PD_Bore : PD_BoreUnits = SourcePump.PD_BoreUnits
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDStroke
                    ' This is a special case where the data is set when the Stroke is set. Stroke also Units
                    PD_Stroke = SourcePump.PD_Stroke : PD_StrokeUnits = SourcePump.PD_StrokeUnits
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDRodLength
                    ' This is a special case where the data is set when the Rod Length is set. Rod Length also Units
                    PD_RodLength = SourcePump.PD_RodLength : PD_RodLengthUnits = SourcePump.PD_RodLengthUnits
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                ' Unlike the other PD rows, the acceleration head settings never change the
                ' target's category or type.
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDPumpAccHead
                    ' This is a special case where the data is set when call UPDATE button. 
                    CalcPDAccHead = SourcePump.CalcPDAccHead
                    PDAccHead_PumpType = SourcePump.PDAccHead_PumpType
                    PDAccHead_C = SourcePump.PDAccHead_C
                    PDAccHead_FluidType = SourcePump.PDAccHead_FluidType
                    PDAccHead_K = SourcePump.PDAccHead_K
                    PDAccHead_SpeedRPM = SourcePump.PDAccHead_SpeedRPM
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDCylinderClearance
                    ' This is a special case where the data is set when the Cylinder Clearance is set. Cylinder Clearance also Units
                    PD_ClearanceVolume = SourcePump.PD_ClearanceVolume : PD_ClearanceVolumeUnits = SourcePump.PD_ClearanceVolumeUnits
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDSuctionValveOpenAngle
                    ' This is a special case where the data is set when the Cylinder Clearance is set.
                    SuctionValve_OpeningAngle = SourcePump.SuctionValve_OpeningAngle
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDSuctionValveCloseAngle
                    ' This is a special case where the data is set when the Cylinder Clearance is set.
                    SuctionValve_ClosingAngle = SourcePump.SuctionValve_ClosingAngle
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDDischargeValveOpenAngle
                    ' This is a special case where the data is set when the Cylinder Clearance is set.
                    DischargeValve_OpeningAngle = SourcePump.DischargeValve_OpeningAngle
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDDischargeValveCloseAngle
                    ' This is a special case where the data is set when the Cylinder Clearance is set.
                    DischargeValve_ClosingAngle = SourcePump.DischargeValve_ClosingAngle
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDCrankAngleOffset
                    ' This is a special case where the data is set when the Cylinder Clearance is set.
                    PD_InitialCrankAngleOffset = SourcePump.PD_InitialCrankAngleOffset
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDRodDiameter
                    ' This is a special case where the data is set when the Rod Diameter is set.  Rod Diameter also Units
                    PD_RodDiameter = SourcePump.PD_RodDiameter : PD_RodDiameterUnits = SourcePump.PD_RodDiameterUnits
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDCrankEndClearanceVolume
                    ' This is a special case where the data is set when the Crank End Clearance Volume is set. Crank End Clearance Volume also Units
                    PD_CrankEndClearanceVolume = SourcePump.PD_CrankEndClearanceVolume : PD_CrankEndClearanceVolumeUnits = SourcePump.PD_CrankEndClearanceVolumeUnits
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDCylinderArrangement
                    ' This is a special case where the data is set when the Cylinder Arrangement is set.
                    PD_CylinderArrangement = SourcePump.PD_CylinderArrangement
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPDIsDoubleActing
                    ' This is a special case where the data is set when the Is Double Acting is set.
                    PD_CylindersAreDoubleActing = SourcePump.PD_CylindersAreDoubleActing
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistIsValveTimingEstimated
                    ' This is a special case where the data is set when the Is Valve Timing Estimated is set.
                    isValveTimingEstimated = SourcePump.isValveTimingEstimated
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistClearancePercentForValveTimingEstimate
                    ' This is a special case where the data is set when the Clearance Percent For Valve Timing Estimate is set.
                    ClearancePercent_ForValveTimingEstimate = SourcePump.ClearancePercent_ForValveTimingEstimate
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPressureRiseForValveTimingEstimate
                    ' This is a special case where the data is set when the Pressure Rise For Valve Timing Estimate is set.
                    PressureRise_ForValveTimingEstimate = SourcePump.PressureRise_ForValveTimingEstimate
                    ' Value and units are copied together so the number keeps the units it was
                    ' entered in.
                    PressureRiseUnits_ForValveTimingEstimate = SourcePump.PressureRiseUnits_ForValveTimingEstimate
                    If SourcePump.PumpType = PumpTypeEnum.PumpTypeReciprocatingCompressor Then
                        If Not Me.PumpType = SourcePump.PumpType Then
                            PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                            PumpType = SourcePump.PumpType
                            PD_FlowrateType = SourcePump.PD_FlowrateType
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistStagStaticRise
                    ' This is a special case where the data is set when the StagStaticRise is set.
                    Me.Stagnation = SourcePump.Stagnation
                Case CodeBase.Pump.jctpumplistItems.jctpumplistDesignFlow
                    DesignFlowHead = SourcePump.DesignFlowHead
                    DesignFlowHeadUnits = SourcePump.DesignFlowHeadUnits
                    SlurryFlowType = SourcePump.SlurryFlowType
                ' Copying a fixed speed turns the target's control off by assigning the field
                ' directly, not through ControlType. UpdateControlSettings then brings the
                ' dependent settings in line.
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSpeed
                    Speed = SourcePump.Speed
                    mvarControlType = CodeBase.PumpCommon.jctpumpControlTypeEnum.CTLnone
                    UpdateControlSettings()
                ' All control fields are assigned before UpdateControlSettings so it sees the
                ' complete set. Speed is put to 1.0 whenever a control setting is copied, whatever
                ' the source's speed.
                Case CodeBase.Pump.jctpumplistItems.jctpumpListControlSetting
                    mvarControlType = SourcePump.ControlType
                    ControlValue = SourcePump.ControlValue
                    ControlUnits = SourcePump.ControlUnits
                    ControlPressureStagnation = SourcePump.ControlPressureStagnation
                    Speed = 1.0
                    SlurryFlowType = SourcePump.SlurryFlowType
                    UpdateControlSettings()
                Case CodeBase.Pump.jctpumplistItems.jctpumpListControlType
                    ControlIfExceeded = SourcePump.ControlIfExceeded
                ' These three rows share one Case, so checking any of them copies all five values.
                Case CodeBase.Pump.jctpumplistItems.jctpumplistViscCorrect, CodeBase.Pump.jctpumplistItems.jctpumplistMaxEfficiency, CodeBase.Pump.jctpumplistItems.jctpumplistRatedPumpSpeedRPM
                    ViscosityCorrection = SourcePump.ViscosityCorrection : MaxEfficiencyType = SourcePump.MaxEfficiencyType : MaxEfficiencyFlow = SourcePump.MaxEfficiencyFlow
                    MaxEfficiencyFlowUnits = SourcePump.MaxEfficiencyFlowUnits : RatedPumpSpeedRPM = SourcePump.RatedPumpSpeedRPM
                Case CodeBase.Pump.jctpumplistItems.jctpumplistNPSHRefElev
                    NPSHRefElevation = SourcePump.NPSHRefElevation
                Case CodeBase.Pump.jctpumplistItems.jctpumplistThermalPercent
                    ThermalEffType = SourcePump.ThermalEffType : ThermalPercentage = SourcePump.ThermalPercentage : ThermalPercentageUnits = SourcePump.ThermalPercentageUnits
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPolyConst
                    ' This row brings the thermal type and percentage but not
                    ' ThermalPercentageUnits, which only the ThermalPercent row copies.
                    ThermalPercentage = SourcePump.ThermalPercentage : ThermalEffType = SourcePump.ThermalEffType
                Case CodeBase.Pump.jctpumplistItems.jctpumplistCheckValve
                    IntegralCheckValve = SourcePump.IntegralCheckValve : CloseVelocity = SourcePump.CloseVelocity : CloseVelocityUnits = SourcePump.CloseVelocityUnits
                    DeltaPressureType = SourcePump.DeltaPressureType : DeltaPressure = SourcePump.DeltaPressure : DeltaPressureUnits = SourcePump.DeltaPressureUnits
                    ' ReverseFlowAllowed is worked out from this pump's own configuration after
                    ' the check-valve data is in place, not copied from the source.
                    ReverseFlowAllowed = If(ConfigurationAllowsBackflow(), 1, 0)
                Case CodeBase.Pump.jctpumplistItems.jctpumplistMinSpeed
                    MinPumpSpeed = SourcePump.MinPumpSpeed
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPipeGroup
                    ' ConfigIndex is reused here as a scratch value. The group name carries over
                    ' only when the workspace has a general group of that name (index above 0);
                    ' otherwise the target gets "None".
                    ConfigIndex = ComponentData.WkspGroups.GetGroupNameIndex(SourcePump.PipingGroup, Group_Cls.grouptypeEnum.grouptypeGeneral)
                    If ConfigIndex > 0 Then PipingGroup = SourcePump.PipingGroup Else PipingGroup = "None"
                Case CodeBase.Pump.jctpumplistItems.jctpumplistNomEfficiency
                    NominalEfficiency = SourcePump.NominalEfficiency : NominalEfficiencyUnits = SourcePump.NominalEfficiencyUnits
                Case CodeBase.Pump.jctpumplistItems.jctpumplistNomNPSH
                    NominalNPSH = SourcePump.NominalNPSH : NominalNPSHUnits = SourcePump.NominalNPSHUnits
                Case CodeBase.Pump.jctpumplistItems.jctpumplistNumParallelPumps
                    NumPumps = SourcePump.NumPumps
                Case CodeBase.Pump.jctpumplistItems.jctpumplistImpellerRatio
                    ' A non-negative impeller value is always copied. A negative one is copied
                    ' only when the target has more than one configuration, or exactly one whose
                    ' RPM is above 0; with no configurations it is not copied. For example, a
                    ' source value of -1 reaches a target with two configurations, but not one
                    ' whose only configuration has RPM 0.
                    If SourcePump.ImpellerData >= 0 Then
                        ImpellerData = SourcePump.ImpellerData
                    ElseIf SourcePump.ImpellerData < 0 Then
                        If NumConfigs > 1 Then
                            ImpellerData = SourcePump.ImpellerData
                        ElseIf NumConfigs = 1 Then
                            If PumpConfig(1).RPM > 0 Then ImpellerData = SourcePump.ImpellerData
                        End If
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistMotorVFDEff
                    Dim dummy As Boolean = False
                    ' Existing motor and VFD efficiency data is cleared before the source's data
                    ' is copied in; the flag passed in is not read afterwards.
                    ClearAllMotorAndVFDEffData(dummy)
                    mvarMotorEfficiency.CopyMeFrom(SourcePump.MotorEfficiency)
                    mvarVFDEfficiency.CopyMeFrom(SourcePump.VFDEfficiency)
                Case CodeBase.Pump.jctpumplistItems.jctpumplistFirstTransientData
                    With SourcePump.mvarTransientData(0)
                        ' A source whose first transient set has no varying Y data is passed over
                        ' for this row; Continue For here moves on to the next grid row.
                        If Not .YDataVaries(1) Then Continue For
                        If FirstFound And TempBool Then
                            ' StartupSpeedType and SynchronousMotorSpeedRPM are set before the
                            ' units check, so they reach the target even when its transient curve
                            ' is then refused.
                            StartupSpeedType = SourcePump.StartupSpeedType : SynchronousMotorSpeedRPM = SourcePump.SynchronousMotorSpeedRPM
                            ' TempString is the unit the target expects its transient Y data in.
                            ' It is the control units when the target has a control; otherwise it
                            ' is chosen from the target's model below, with "Percent" as the
                            ' fallback.
                            If Me.ControlType > 0 Then
                                TempString = Me.ControlUnits
                            Else
                                If Me.PumpCategory = PumpCategoryEnum.PositiveDisplacement AndAlso Me.PD_FlowrateType <> 0 AndAlso Me.TransientModel = PumpTransientModelEnum.TransientPDMotorDriven Then
                                    ' When the target is PD motor-driven with a non-zero flow rate
                                    ' type, the source's unit is taken only if the source is in
                                    ' the same state; otherwise TempString is not assigned on this
                                    ' path.
                                    If SourcePump.PumpCategory = PumpCategoryEnum.PositiveDisplacement AndAlso SourcePump.PD_FlowrateType <> 0 AndAlso SourcePump.TransientModel = PumpTransientModelEnum.TransientPDMotorDriven Then
                                        TempString = SourcePump.TransientData(0).YUnits(1)
                                    End If
                                Else
                                    If Me.PumpType > 0 Then
                                        TempString = Me.DesignFlowHeadUnits
                                    ElseIf Me.TransientModel = PumpTransientModelEnum.TransientMeasuredData Or Me.TransientModel = PumpTransientModelEnum.TransientIdealPresAndGate Then
                                        TempString = SourcePump.TransientData(0).YUnits(1)
                                    ElseIf (Me.TransientModel = PumpTransientModelEnum.TransientMotorDrivenAsynchDirect Or Me.TransientModel = PumpTransientModelEnum.TransientMotorDrivenSynchDirect) And Me.AbsoluteTime >= PumpAbsTimeEnum.PumpAbsoluteTimeViscosity Then
                                        TempString = SourcePump.TransientData(0).YUnits(1)
                                    Else
                                        TempString = "Percent"
                                    End If
                                End If
                            End If
                            ' The set is refused only when all three hold: the units differ,
                            ' TempString is a known unit, and the source data is not in "Percent".
                            ' Source data in "Percent" is always accepted, and so is any case
                            ' where TempString is not a recognised unit. For example, a source
                            ' curve in "Percent" copies onto a target whose control is in a
                            ' pressure unit.
                            If Not (TempString = SourcePump.TransientData(0).YUnits(1)) And UnitsExist(TempString) And Not SourcePump.TransientData(0).YUnits(1) = "Percent" Then
                                ' Warnings go to the parent junction's error list, so this pump
                                ' must belong to a junction when one is raised.
                                JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & SourcePump.TransientData(0).YUnits(1) & ") do not match original Pump control units (" & TempString & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Pump control units")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Pump Model or Variable Speed tabs, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Pump control data.")
                                ErrorOccurred = True
                            Else
                                ' The target's first transient set is cleared and then filled from
                                ' the source, and PctDependentValues is copied along with it.
                                ClearAllTransientData(0, False)
                                mvarTransientData(0).CopyMeFrom(SourcePump.TransientData(0))
                                PctDependentValues = SourcePump.PctDependentValues
                                StartupSpeedType = SourcePump.StartupSpeedType : SynchronousMotorSpeedRPM = SourcePump.SynchronousMotorSpeedRPM
                            End If
                        Else
                            OriginalPumpModelsDiffer = True : RawDataModelsDiffer = True  'this means that the pump models differed so report it
                        End If
                    End With
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSecondTransientData
                    With SourcePump.mvarTransientData(1)
                        ' Same rule as the first set: go to the next grid row when the source's
                        ' second set has no varying Y data.
                        If Not .YDataVaries(1) Then Continue For
                        If FirstFound And TempBool Then
                            StartupSpeedType = SourcePump.StartupSpeedType : SynchronousMotorSpeedRPM = SourcePump.SynchronousMotorSpeedRPM
                            ' The expected-unit rules for the second set are shorter than for the
                            ' first. There is no measured-data or motor-driven case, so a target
                            ' with PumpType 0, no control, and not in the PD motor-driven case
                            ' always expects "Percent".
                            If Me.ControlType > 0 Then
                                TempString = Me.ControlUnits
                            Else
                                If Me.PumpCategory = PumpCategoryEnum.PositiveDisplacement AndAlso Me.PD_FlowrateType <> 0 AndAlso Me.TransientModel = PumpTransientModelEnum.TransientPDMotorDriven Then
                                    If SourcePump.PumpCategory = PumpCategoryEnum.PositiveDisplacement AndAlso SourcePump.PD_FlowrateType <> 0 AndAlso SourcePump.TransientModel = PumpTransientModelEnum.TransientPDMotorDriven Then
                                        TempString = SourcePump.TransientData(1).YUnits(1)
                                    End If
                                Else
                                    If Me.PumpType > 0 Then
                                        TempString = Me.DesignFlowHeadUnits
                                    Else
                                        TempString = "Percent"
                                    End If
                                End If
                            End If
                            If Not TempString = SourcePump.TransientData(1).YUnits(1) And UnitsExist(TempString) And Not SourcePump.TransientData(1).YUnits(1) = "Percent" Then
                                JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & ToSTR(JctObj(ParentJctIndex).Number) & " - New transient data units (" & SourcePump.TransientData(1).YUnits(1) & ") do not match original Pump control units (" & TempString & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient data units for J" & ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Pump control units")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Pump Model or Variable Speed tabs, or by applying changes to the J" & ToSTR(JctObj(ParentJctIndex).Number) & " Pump control data.")
                                ErrorOccurred = True
                            Else
                                ClearAllTransientData(1, False)
                                mvarTransientData(1).CopyMeFrom(SourcePump.TransientData(1))
                                PctDependentValues = SourcePump.PctDependentValues
                            End If
                        Else
                            OriginalPumpModelsDiffer = True : RawDataModelsDiffer = True  'this means that the pump models differed so report it
                        End If
                    End With
                Case CodeBase.Pump.jctpumplistItems.jctpumplistTransientSpecialCondition
                    TransientSpecialCondition = SourcePump.TransientSpecialCondition
                Case CodeBase.Pump.jctpumplistItems.jctpumplistRepeatTransient
                    ' The source values go through CInt, which rounds a fractional value to the
                    ' nearest integer.
                    mvarRepeatTransient(0) = CInt(SourcePump.RepeatTransient(0))
                    mvarRepeatTransient(1) = CInt(SourcePump.RepeatTransient(1))
                Case CodeBase.Pump.jctpumplistItems.jctpumplistAbsoluteTime
                    AbsoluteTime = SourcePump.AbsoluteTime
                Case CodeBase.Pump.jctpumplistItems.jctpumplistFirstEvent
                    EventParameter(0) = SourcePump.EventParameter(0) : EventOperator(0) = SourcePump.EventOperator(0) : EventValue(0) = SourcePump.EventValue(0) : EventValueUnits(0) = SourcePump.EventValueUnits(0)
                    EventFirstLocation(0) = SourcePump.EventFirstLocation(0) : EventFirstObject(0) = SourcePump.EventFirstObject(0) : EventSecondLocation(0) = SourcePump.EventSecondLocation(0) : EventSecondObject(0) = SourcePump.EventSecondObject(0)
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSecondEvent
                    EventParameter(1) = SourcePump.EventParameter(1) : EventOperator(1) = SourcePump.EventOperator(1) : EventValue(1) = SourcePump.EventValue(1) : EventValueUnits(1) = SourcePump.EventValueUnits(1)
                    EventFirstLocation(1) = SourcePump.EventFirstLocation(1) : EventFirstObject(1) = SourcePump.EventFirstObject(1) : EventSecondLocation(1) = SourcePump.EventSecondLocation(1) : EventSecondObject(1) = SourcePump.EventSecondObject(1)
                Case CodeBase.Pump.jctpumplistItems.jctpumplistBackwardsRotation
                    BackwardsRotationAllowed = SourcePump.BackwardsRotationAllowed
                Case CodeBase.Pump.jctpumplistItems.jctpumplistPerformanceCurveUsed
                    Select Case SourcePump.TransientModel
                        ' Transient models fall in two families that pair one-to-one: 0 with 7, 1
                        ' with 4, 2 with 3, and 5 with 6. This row moves the target into the
                        ' source's family and onto the counterpart of its own model; a target
                        ' already in the same family is left alone.
                        Case 3, 4, 6, 7
                            Select Case TransientModel
                                Case 3, 4, 6, 7
                                    'do nothing
                                Case Else
                                    'set to generic one user change to wins computation method
                                    If CurrentConfig > 0 And RatedSpeed > 0 Then
                                        'change performance data to a win transient computation method
                                        PumpCategory = 0 : PumpType = 0
                                        ' Reached only when the target has a current configuration
                                        ' and a rated speed above 0, after category and type are
                                        ' set to 0; otherwise Continue For skips the row. No If
                                        ' here tests a value an earlier If can produce, so each
                                        ' model changes at most once. For example, 1 becomes 4.
                                        If TransientModel = 0 Then TransientModel = 7
                                        If TransientModel = 1 Then TransientModel = 4
                                        If TransientModel = 5 Then TransientModel = 6
                                        If TransientModel = 2 Then TransientModel = 3
                                    Else : Continue For
                                    End If
                            End Select
                        Case Else
                            Select Case TransientModel
                                Case 3, 4, 6, 7
                                    ' Leaving the 3, 4, 6, 7 family always sets category 0. Models
                                    ' 7 and 4 map back to 0 and 1 in every case, while 6 and 3 map
                                    ' back to 5 and 2 only when the target's PumpType is 0;
                                    ' otherwise they stay as they are.
                                    PumpCategory = 0
                                    Dim IsCurveFitType As Boolean = (PumpType = 0)
                                    If TransientModel = 7 Then TransientModel = 0
                                    If TransientModel = 4 Then TransientModel = 1
                                    If IsCurveFitType And TransientModel = 6 Then TransientModel = 5
                                    If IsCurveFitType And TransientModel = 3 Then TransientModel = 2
                            End Select
                    End Select
                Case CodeBase.Pump.jctpumplistItems.jctpumplistTransientType
                    ' The source's transient model is copied outright, and the steps below run
                    ' only for models 3, 4, 6 and 7.
                    TransientModel = SourcePump.TransientModel
                    Select Case SourcePump.TransientModel
                        Case 3, 4, 6, 7
                            ' Rated speed comes from the source only when the target has none
                            ' above 0.
                            If Not Me.RatedSpeed > 0 Then RatedSpeed = SourcePump.RatedSpeed
                            ' A negative FourQuadSource is brought to -1; zero and positive values
                            ' are kept.
                            If Me.FourQuadSource < 0 Then FourQuadSource = -1

                            'If the curve fit data has not been provided then curvefit is easy to find and this line of code takes care of that case.
                            If CurrentConfig < 1 Then
                                ' Only a target with no current configuration (CurrentConfig below
                                ' 1) reaches this, and it gets the source's pump model and
                                ' configurations by the same steps as the pump model rows.
                                If SourcePump.PumpType = 0 Then
                                    'This Pump Type has Pump Configurations so we copy those from the first selected pump to each of the selected pumps.
                                    If Not PumpType = SourcePump.PumpType Then
                                        Speed = SourcePump.Speed
                                        ImpellerData = SourcePump.ImpellerData
                                    End If

                                    'these set proc handle checking to see if data is valid to be set in configurations as needed
                                    ClearConfigs()

                                    PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                                    PumpType = SourcePump.PumpType
                                    PressureType = SourcePump.PressureType
                                    PressureUnits = SourcePump.PressureUnits
                                    FlowType = SourcePump.FlowType
                                    FlowUnits = SourcePump.FlowUnits

                                    PowerType = SourcePump.PowerType
                                    PowerUnits = SourcePump.PowerUnits

                                    Stagnation = SourcePump.Stagnation

                                    If Not PumpCategory = GlobalDeclarations.pumpCategoryEnum.MultistageWithTakeoff Then
                                        UpstreamJctForTakeoffCalcs = -1 : DownstreamJctForTakeoffCalcs = -1
                                    End If

                                    'this makes one configuration have the exact performance data as the one that it is being copied from
                                    '-------
                                    'NOTE:  Be sure to modify the function CurveFitCompare, if any pump data variables are changed or added.
                                    '       That function compares for equality of data of two pumps using the curvefit performance data.
                                    '-------

                                    CurrentConfig = SourcePump.CurrentConfig

                                    ' ClearConfigs above keeps the new entries at the same indices
                                    ' as the source's, as in the pump model rows.
                                    For ConfigIndex = 1 To SourcePump.NumConfigs
                                        With SourcePump.PumpConfig(ConfigIndex)
                                            ConfigData = .BuildData(9999)
                                            AddPumpConfig()
                                            ErrorCode = 2 : ParseFlag = 0
                                            mvarPumpConfig(ConfigIndex).ParseData(ConfigData, ErrorCode, ParseFlag, JctTypeVerNum, i)

                                            'now add rawdata reference to this rawdatafilename if it has one
                                            If EmptyString(mvarPumpConfig(ConfigIndex).RawDataFileName) Then Continue For
                                            Dim JctNumber As Int32
                                            If ParentJctIndex <= 0 Then JctNumber = 0 Else JctNumber = JctObj(ParentJctIndex).Number
                                            Dim DataSetIsUnique As Int32 = ComponentData.RawDataManager.AddRawDataReference(mvarPumpConfig(ConfigIndex).RawDataFileName, JctNumber, ComponentData.ScenarioMgr.CurrentNumber, 1)
                                            If DataSetIsUnique = 0 Then mvarPumpConfig(ConfigIndex).RawDataFileName = "None" 'If DataSetIsUnique is zero then RawData was not unique and did not get a reference added
                                        End With
                                    Next ConfigIndex


                                    If PressureType = GlobalDeclarations.PressureTypeEnum.IsAbsolutePressure Then
                                        'setup the reference conditions data
                                        RefInletConditionsType = SourcePump.RefInletConditionsType
                                        RefInletPressure = SourcePump.RefInletPressure
                                        RefInletTemperature = SourcePump.RefInletTemperature
                                        RefInletPressureUnits = SourcePump.RefInletPressureUnits
                                        RefInletTemperatureUnits = SourcePump.RefInletTemperatureUnits
                                    Else
                                        'setup the reference density
                                        RefDensityType = SourcePump.RefDensityType
                                        RefDensityUserValue = SourcePump.RefDensityUserValue
                                        RefDensityUserUnits = SourcePump.RefDensityUserUnits
                                    End If
                                Else
                                    'This is some other Pump Type that does not have Pump Configurations
                                    If Not PumpType = SourcePump.PumpType Then
                                        Speed = -1.0# : ImpellerData = 1001.0#
                                    End If
                                    PumpCategory = SourcePump.PumpCategory  'this gets set because we are now using it in CopyDataFrom when the category is set. Thus the intent is to apply the same properties we use there
                                    PumpType = SourcePump.PumpType
                                    DesignFlowHeadUnits = SourcePump.DesignFlowHeadUnits
                                    DesignFlowHead = SourcePump.DesignFlowHead
                                    NominalEfficiency = SourcePump.NominalEfficiency
                                    NominalEfficiencyUnits = SourcePump.NominalEfficiencyUnits
                                    NominalNPSH = SourcePump.NominalNPSH
                                    NominalNPSHUnits = SourcePump.NominalNPSHUnits

                                    If PressureType = GlobalDeclarations.PressureTypeEnum.IsAbsolutePressure Then
                                        RefInletConditionsType = GlobalDeclarations.refInletConditionsEnum.ISO
                                        RefInletPressureUnits = "None"
                                        RefInletTemperatureUnits = "None"
                                    Else
                                        RefDensityType = GlobalDeclarations.refdensityEnum.NoCorrection
                                        RefDensityUserUnits = "None"
                                    End If
                                End If
                                '-------------------------------------------------
                            End If
                    End Select
                    ' Recomputed from the target's configurations after the model change,
                    ' whichever branch ran.
                    ReverseFlowAllowed = If(ConfigurationAllowsBackflow(), 1, 0)
                Case CodeBase.Pump.jctpumplistItems.jctpumplistInertia
                    Inertia = SourcePump.Inertia : InertiaUnits = SourcePump.InertiaUnits : Me.RotationalInertiaType = SourcePump.RotationalInertiaType
                Case CodeBase.Pump.jctpumplistItems.jctpumplistRatedSpeed
                    If FirstFound And TempBool Then
                        RatedSpeed = SourceJct.JPump.RatedSpeed
                    Else
                        OriginalPumpModelsDiffer = True : RawDataModelsDiffer = True    'this is being copied to other pumps that are different types so report it as a different
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistFourQuadData
                    FourQuadSource = SourcePump.FourQuadSource : NumAngleIncr = SourcePump.NumAngleIncr
                    Me.FourQuadDataAngleType = SourcePump.FourQuadDataAngleType
                    FourQuadData.CopyMeFrom(SourcePump.FourQuadData)
                    Me.FourQuadAutomaticSelection = SourcePump.FourQuadAutomaticSelection
                    If FirstFound Then
                        FourQuadSource = SourceJct.JPump.FourQuadSource : NumAngleIncr = SourceJct.JPump.NumAngleIncr
                        Me.FourQuadDataAngleType = SourceJct.JPump.FourQuadDataAngleType
                        FourQuadData.CopyMeFrom(SourceJct.JPump.FourQuadData)
                    Else
                        OriginalPumpModelsDiffer = True : RawDataModelsDiffer = True    'this is being copied to other pumps that are different types so report it as a different
                    End If
                Case CodeBase.Pump.jctpumplistItems.jctpumplistFourQuadRatedConditions
                    FourQuadRatedConditions = SourcePump.FourQuadRatedConditions
                    FourQuadEntry_TransformType = SourcePump.FourQuadEntry_TransformType
                    FourQuadEntry_TransformFlow = SourcePump.FourQuadEntry_TransformFlow
                    FourQuadEntry_TransformTestedOP = SourcePump.FourQuadEntry_TransformTestedOP
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSubmergedPump
                    SubmergedPump = SourcePump.SubmergedPump
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSubmergedPumpPressure
                    SubmergedPumpSurfaceType = SourcePump.SubmergedPumpSurfaceType
                    SubmergedPumpPressure = SourcePump.SubmergedPumpPressure
                    SubmergedPumpPressureUnits = SourcePump.SubmergedPumpPressureUnits
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSubmergedPumpDepth
                    SubmergedPumpDepth = SourcePump.SubmergedPumpDepth
                    SubmergedPumpDepthUnits = SourcePump.SubmergedPumpDepthUnits
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSubmergedPumpTemperature
                    SubmergedPumpTemperature = SourcePump.SubmergedPumpTemperature
                    SubmergedPumpTemperatureUnits = SourcePump.SubmergedPumpTemperatureUnits
                Case CodeBase.Pump.jctpumplistItems.jctpumplistSlurryDeRate
                    SlurryDerateMethod = SourcePump.SlurryDerateMethod
                    SlurryDeratePercentFines = SourcePump.SlurryDeratePercentFines
                    SlurryDerateImpellerLink = SourcePump.SlurryDerateImpellerLink
                    SlurryDerateImpellerSize = SourcePump.SlurryDerateImpellerSize
                    SlurryDerateImpellerSizeUnits = SourcePump.SlurryDerateImpellerSizeUnits
                    SlurryEffDeratingType = SourcePump.SlurryEffDeratingType
                    SlurryEffDeratingValue = SourcePump.SlurryEffDeratingValue
                ' Each user coefficient row also copies SlurryDerateMethod, so checking only one
                ' coefficient row still changes the target's derate method.
                Case CodeBase.Pump.jctpumplistItems.jctpumplistUserPumpCH
                    SlurryDerateMethod = SourcePump.SlurryDerateMethod
                    UserPumpCH = SourcePump.UserPumpCH
                Case CodeBase.Pump.jctpumplistItems.jctpumplistUserPumpCQ
                    SlurryDerateMethod = SourcePump.SlurryDerateMethod
                    UserPumpCQ = SourcePump.UserPumpCQ
                Case CodeBase.Pump.jctpumplistItems.jctpumplistUserPumpCE
                    SlurryDerateMethod = SourcePump.SlurryDerateMethod
                    UserPumpCE = SourcePump.UserPumpCE
                Case CodeBase.Pump.jctpumplistItems.jctpumplistOptFlag
                    OptimizeFlag = SourcePump.OptimizeFlag
            End Select
        Next
        ' Clears only this local variable; the messages below read the source through
        ' SourceJct.JPump.
        SourcePump = Nothing
        ' Only one block of messages is added: the pump-model message takes precedence over the
        ' transient-model message when both flags are set.
        If RawDataModelsDiffer Then
            JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & JctObj(ParentJctIndex).Number & " - The basis for the new transient pump data is a pump model (" & PumpTypeText(SourceJct.JPump.PumpType) & ")")
            JctObj(ParentJctIndex).AddStringToErrorArray("     which is different from the previously specified pump model (" & PumpTypeText(Me.PumpType) & ").")
            JctObj(ParentJctIndex).AddStringToErrorArray("  -- The data was not applied.")
            JctObj(ParentJctIndex).AddStringToErrorArray("  -- To resolve this one must select data in the 'Pump Model' area when applying the transient data")
            JctObj(ParentJctIndex).AddStringToErrorArray("  -- or make the change directly for each pump in it's specifications window.")
            ErrorOccurred = True
        ElseIf OriginalPumpModelsDiffer Then
            JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & JctObj(ParentJctIndex).Number & " - The basis for the new transient pump data is a pump transient model (" & GetPumpModelText(SourceJct.JPump.TransientModel) & ")")
            JctObj(ParentJctIndex).AddStringToErrorArray("     which is different from the previously specified pump transient model (" & GetPumpModelText(TransientModel) & ").")
            JctObj(ParentJctIndex).AddStringToErrorArray("  -- The data was not applied.")
            JctObj(ParentJctIndex).AddStringToErrorArray("  -- To resolve this one must select 'Pump Transient Model' when applying the transient data")
            JctObj(ParentJctIndex).AddStringToErrorArray("  -- or make the change directly for each pump in it's specifications window.")
            ErrorOccurred = True
        End If
        ' Runs once after all rows, whether or not any row was applied, so control settings and
        ' solver variables follow the final combination of copied values.
        UpdateControlSettings()
        InitializeSolverVariables(True)
        ' True when a units-mismatch or model-mismatch warning was added; the data for those rows
        ' was not applied.
        Return ErrorOccurred
    End Function
#End Region

End Class
