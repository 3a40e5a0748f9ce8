' Serializes a pump junction's settings into one comma-separated string, writing each value in a
' fixed order so that a reader parsing by position can rebuild the pump. Numbers pass through
' ToSTR and CDecimalWrite, flags through CBooleanWrite, and unit strings are trimmed. Nested
' objects such as configurations, motor and VFD efficiency, transient sets and four-quadrant data
' add their own text through BuildData or BuildDataSetData. Setting CustomJctDataOnly leaves out
' several groups, which shifts the position of every later field. Writing the four-quadrant block
' also changes FourQuadData and reassigns FourQuadSource, so calling this method is not free of
' side effects.
Option Strict Off
Option Explicit On

Imports Arrow.GlobalDeclarations
Imports Arrow.Utilities
Imports System.Text
Imports Arrow.AFTModule
Imports ParametricDataDotNetStandard

Partial Friend Class Pump


    ' Pump object class
    '******************************************************************
    '******************************************************************
    '  MODULE DECLARATIONS
    '******************************************************************
    '******************************************************************

    '*****************************************************************
    '*****************************************************************
    'SUBMERGED PUMP PROPERTIES
    '+++++++++++++++++++++++++++
    '****************************************************************
    '*****************************************************************
    ' PUMP CONFIGURATION AND PARAMETERS
    '*****************************************************************

    '****************************************************************
    ' VARIABLES CHANGES DURING RUN
    '+++++++++++++++++++++++++++++
    '****************************************************************

    '****************************************************************
    '  SEAL DRAG INFORMATION
    '+++++++++++++++++++++++++++++
    '****************************************************************

    '****************************************************************
    'Pump Physical Characteristics
    '****************************************************************
    'IMPELLER DIAMETER RANGE
    '+++++++++++++++++++++++++++++
    '*****************************************************************

    '+++++++++++++++++++++++++++
    '+++++++++++++++++++++++++++
    'control
    '++++++++++++++++++++++++++++++
    '++++++++++++++++++++++++++++++

    '++++++++++++++++++++++++++++++++++++++++
    '+++++++++++++++++++++++++
    'remote junction
    '++++++++++++++++++++++++++++
    '+++++++++++++++++++++++++++
    'viscosity correction
    '+++++++++++++++++++++++++++
    '+++++++++++++++++++++++++++

    '****************************************************************
    ' PUMP VARIABLES REQUIRED BY SIZING SPREADSHEET
    '++++++++++++++++++++++++++++++++++++++++
    '**************************************
    '**************************************
    'FLAG TO INDICATE A REVERSE DIRECTION PUMP CAN BE USED IN THIS SYSTEM
    '*************************************
    '**************************************
    'TRANSIENT PUMP PARAMETERS

    '****************************************************************
    '****************************************************************
    '*****************************************************************
    'VARIABLES USED TO ESTIMATE INERTIA VALUE IF IT IS NOT KNOWN
    '****************************************************************
    '*******************************
    '4Q entry properties

    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String


        ' Shared loop index for the configuration, seal drag, constraint and event loops. Each
        ' loop sets its own start value.
        Dim i As Integer


        ' Starts as Nothing and is assigned only after every append succeeds, so any exception
        ' makes the function return Nothing rather than partial text.
        Dim retstr As String = Nothing

        Dim stringbuild As StringBuilder

        Try

            stringbuild = New System.Text.StringBuilder

            ' Appending an empty string adds nothing. Because every field after it is written as a
            ' comma followed by its value, the result always begins with a comma, giving an empty
            ' leading position before PumpType.
            stringbuild.Append("")

            stringbuild.Append("," & CDecimalWrite(ToSTR(PumpType)))
            ' A constant zero is still written so that every later field keeps its position for
            ' readers that parse the string by index.
            stringbuild.Append("," & 0) 'no longer used

            stringbuild.Append("," & CDecimalWrite(ToSTR(DesignFlowHead)))
            stringbuild.Append("," & DesignFlowHeadUnits.Trim)

            stringbuild.Append("," & CDecimalWrite(ToSTR(Stagnation)))

            stringbuild.Append("," & CDecimalWrite(ToSTR(PressureType)))
            stringbuild.Append("," & PressureUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(FlowType)))
            stringbuild.Append("," & FlowUnits.Trim)


            stringbuild.Append("," & CDecimalWrite(ToSTR(PowerType)))
            stringbuild.Append("," & PowerUnits.Trim)

            ' The current configuration index is written before the configuration count so a
            ' reader knows which entry is active once it has read that many blocks.
            stringbuild.Append("," & CDecimalWrite(ToSTR(CurrentConfig)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(mvarNumConfigs)))
            ' The loop is 1-based and is skipped when mvarNumConfigs is zero. Each configuration's
            ' BuildData text is appended exactly as returned, with no comma added here, unlike the
            ' scalar fields.
            For i = 1 To mvarNumConfigs
                stringbuild.Append(mvarPumpConfig(i).BuildData(9999))
            Next i
            stringbuild.Append("," & CDecimalWrite(ToSTR(Speed)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PumpState)))

            ' The selected seal drag comes first. The count follows, and then one name, value and
            ' units group for each seal drag from index 1 to NumSealDrags.
            stringbuild.Append("," & CDecimalWrite(ToSTR(CurrentSealDrag)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(NumSealDrags))) '1 is sealless pump
            For i = 1 To NumSealDrags
                ' The name goes through RemoveFluidComma, not CDecimalWrite, because it is free
                ' text and not a number.
                stringbuild.Append("," & RemoveFluidComma(mvarSealDragName(i), "", True))
                stringbuild.Append("," & CDecimalWrite(ToSTR(mvarSealDrag(i))))
                stringbuild.Append("," & mvarSealDragUnits(i).Trim)
            Next

            stringbuild.Append("," & CDecimalWrite(ToSTR(ShaftSize)))
            stringbuild.Append("," & ShaftSizeUnits.Trim)

            stringbuild.Append("," & CDecimalWrite(ToSTR(MaxImpellerDia)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(MinImpellerDia)))
            stringbuild.Append("," & MaxMinImpellerDiaUnits.Trim)
            ' The comma alone writes an empty field, keeping the slot so that the control fields
            ' after it stay at fixed positions.
            stringbuild.Append(",") 'no longer used to save space for syncrotrip units 
            stringbuild.Append("," & CDecimalWrite(ToSTR(ControlType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(ControlValue)))
            stringbuild.Append("," & ControlUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(mvarControlIfExceeded)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(RemoteJct)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(RemoteJctInOut)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(ViscosityCorrection)))

            stringbuild.Append("," & CDecimalWrite(ToSTR(MaxEfficiencyType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(MaxEfficiencyFlow)))
            ' This units string is the only one here that is checked for Nothing, and in that case
            ' an empty field is written. For the other units, calling .Trim on Nothing raises an
            ' exception, which the Catch logs, and the whole result becomes Nothing.
            stringbuild.Append("," & If(MaxEfficiencyFlowUnits Is Nothing, "", MaxEfficiencyFlowUnits.Trim))


            stringbuild.Append("," & CDecimalWrite(ToSTR(ThermalEffType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(ThermalPercentage)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(RefDensityType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(RefDensityUserValue)))
            stringbuild.Append("," & RefDensityUserUnits.Trim)

            ' This block is written only for the full form. With two constraints it makes six
            ' comma-prefixed appends: the optimize flag, the list name, the link data, the count
            ' and two names. With CustomJctDataOnly set, none of these are written and the NPSH
            ' reference elevation moves six positions earlier.
            If Not CustomJctDataOnly Then

                stringbuild.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
                stringbuild.Append("," & RemoveFluidComma(PumpListName, "", True))

                stringbuild.Append("," & CDecimalWrite(ToSTR(LinkData)))
                ' The count goes before the names so a reader knows how many constraint names to
                ' consume. A count of zero writes no names.
                stringbuild.Append("," & CDecimalWrite(ToSTR(mvarNumConstraints)))
                For i = 1 To mvarNumConstraints
                    stringbuild.Append("," & RemoveFluidComma(mvarConstraintName(i), "", True))
                Next

            End If

            ' Written in both forms, so it is where the custom and full layouts line up again
            ' after the optional block.
            stringbuild.Append("," & CDecimalWrite(ToSTR(mvarNPSHRefElevation)))


            stringbuild.Append("," & CDecimalWrite(ToSTR(NominalEfficiency)))
            stringbuild.Append("," & NominalEfficiencyUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(NominalNPSH)))
            stringbuild.Append("," & NominalNPSHUnits.Trim)

            If Not CustomJctDataOnly Then

                ' The cost database description is free text, so it takes the same name handling
                ' as the other text fields.
                stringbuild.Append("," & RemoveFluidComma(JctCostDBDesc, "", True))

            End If

            ' The control pressure stagnation flag is written in both forms, even though the
            ' optional blocks around it differ.
            stringbuild.Append("," & CDecimalWrite(ToSTR(ControlPressureStagnation)))

            If Not CustomJctDataOnly Then

                ' The motor and VFD efficiency curves are written as whole data sets, one after
                ' the other, only in the full form.
                stringbuild.Append("," & mvarMotorEfficiency.BuildDataSetData(True))
                stringbuild.Append("," & mvarVFDEfficiency.BuildDataSetData(True))

            End If


            If Not CustomJctDataOnly Then

                stringbuild.Append("," & CDecimalWrite(ToSTR(NumPumps)))
                stringbuild.Append("," & CDecimalWrite(ToSTR(ImpellerData)))
            End If


            ' These transient settings cover two slots, index 0 and index 1. They are written only
            ' in the full form, before the flag and velocity fields that follow.
            If Not CustomJctDataOnly Then

                stringbuild.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
                stringbuild.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))

                stringbuild.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
                stringbuild.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
                stringbuild.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))
                ' Each of the two events writes eight values in this order: parameter, operator,
                ' value, units, first location, first object, second location and second object.
                ' That makes sixteen appends in total.
                For i = 0 To 1
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(i))))
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(i))))
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventValue(i))))
                    stringbuild.Append("," & mvarEventValueUnits(i).Trim)
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(i))))
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(i))))
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(i))))
                    stringbuild.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(i))))
                Next
                ' The two transient data sets follow the event definitions and use the same slot
                ' indexes 0 and 1.
                stringbuild.Append("," & mvarTransientData(0).BuildDataSetData(True))
                stringbuild.Append("," & mvarTransientData(1).BuildDataSetData(True))
            End If

            If Not CustomJctDataOnly Then

                ' This flag is written with CBooleanWrite instead of the numeric path, and only in
                ' the full form.
                stringbuild.Append("," & CBooleanWrite(IntegralCheckValve))
            End If

            ' The units for ThermalPercentage are written here, away from the value itself,
            ' because a reader expects them at this position.
            stringbuild.Append("," & ThermalPercentageUnits.Trim)

            stringbuild.Append("," & CDecimalWrite(ToSTR(RatedPumpSpeedRPM)))
            ' The slurry settings are written as a contiguous group in both forms. Only the
            ' impeller size carries a units field.
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryFlowType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryDerateMethod)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryDerateImpellerLink)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryDerateImpellerSize)))
            stringbuild.Append("," & SlurryDerateImpellerSizeUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryDeratePercentFines)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryEffDeratingType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SlurryEffDeratingValue)))


            ' The submerged pump type, surface, pressure and units are written here, but the
            ' submerged depth is written much later and only in the full form.
            stringbuild.Append("," & CDecimalWrite(ToSTR(SubmergedPump)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SubmergedPumpSurfaceType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SubmergedPumpPressure)))
            stringbuild.Append("," & SubmergedPumpPressureUnits.Trim)


            ' The periodic, chopped sine, frequency and amplitude values are written in this
            ' order, with units placed after the amplitude.
            stringbuild.Append("," & CDecimalWrite(ToSTR(Periodic)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(ChoppedSine)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(Frequency)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(Amplitude)))

            stringbuild.Append("," & AmplitudeUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(TransientModel)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(Inertia)))

            stringbuild.Append("," & InertiaUnits.Trim)

            stringbuild.Append("," & CDecimalWrite(ToSTR(RatedSpeed)))
            ' The four-quadrant source, the angle increment count and the angle type are written
            ' before the four-quadrant data set that depends on them.
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadSource)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(NumAngleIncr)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadDataAngleType)))

            'SAVE FOUR QUAD DATA IN HEAD VERSUS FLOW THEN BUILD 
            'REG BUILD WILL PICK THESE UP
            If FourQuadSource > 0 Then
                ' For a positive source, the data set is cleared and set back to two Y groups
                ' before it is written, so the serialized set reflects that reset state and not
                ' whatever was loaded before.
                FourQuadData.ClearAllXYData()
                FourQuadData.ResetNumYGroups(2)
            End If
            stringbuild.Append("," & FourQuadData.BuildDataSetData(True))

            If FourQuadSource > 0 Then

                'REBUILD DATA IN SPECIFIED FOUR QUAD FORMAT
                Dim tmpint As Integer

                ' The source is set to -1 and then back to its saved value, so its final value is
                ' unchanged. The round trip matters only if assigning the property does work. The
                ' intermediate -1 makes the last assignment a change from a different value,
                ' which, per the comment above, rebuilds the data in the selected four-quadrant
                ' format.
                tmpint = FourQuadSource
                FourQuadSource = -1
                FourQuadSource = tmpint

            End If


            If Not CustomJctDataOnly Then
                ' The close velocity and its units are written only in the full form.
                stringbuild.Append("," & CDecimalWrite(ToSTR(CloseVelocity)))
                stringbuild.Append("," & CloseVelocityUnits.Trim)
            End If

            ' Backward rotation is written in both forms, and it sits between two optional groups.
            stringbuild.Append("," & CBooleanWrite(BackwardsRotationAllowed))

            If Not CustomJctDataOnly Then
                ' The delta pressure type, value and units appear only in the full form, so custom
                ' output has three fewer appends before the user coefficients.
                stringbuild.Append("," & CDecimalWrite(ToSTR(DeltaPressureType)))
                stringbuild.Append("," & CDecimalWrite(ToSTR(DeltaPressure)))
                stringbuild.Append("," & DeltaPressureUnits.Trim)
            End If
            ' The user head, flow and efficiency coefficients are written as three plain numbers
            ' with no units.
            stringbuild.Append("," & CDecimalWrite(ToSTR(UserPumpCH)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(UserPumpCQ)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(UserPumpCE)))

            ' The rated inputs for the inertia estimate are written as value and units pairs,
            ' except for speed, which has no units field. The flag that selects system properties
            ' comes last.
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_RatedSpeed)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_RatedHead)))
            stringbuild.Append("," & InertiaEstimate_RatedHeadUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_RatedFlow)))
            stringbuild.Append("," & InertiaEstimate_RatedFlowUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_RatedEff)))
            stringbuild.Append("," & InertiaEstimate_RatedEffUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_FluidDensity)))
            stringbuild.Append("," & InertiaEstimate_FluidDensityUnits.Trim)
            stringbuild.Append("," & CBooleanWrite(InertiaEstimate_UseSystemProperties))

            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadRatedConditions)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SubmergedPumpTemperature)))
            stringbuild.Append("," & SubmergedPumpTemperatureUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(MinPumpSpeed)))

            ' PipingGroup is concatenated directly, without ToSTR or CDecimalWrite, so its own
            ' default string conversion decides how it appears.
            stringbuild.Append("," & PipingGroup)

            stringbuild.Append("," & CDecimalWrite(ToSTR(PumpCategory)))

            stringbuild.Append("," & CDecimalWrite(ToSTR(UpstreamJctForTakeoffCalcs)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(DownstreamJctForTakeoffCalcs)))

            stringbuild.Append("," & CDecimalWrite(ToSTR(CalcPDAccHead))) 'added in beats relase this causes issue with saving data
            stringbuild.Append("," & CDecimalWrite(ToSTR(PDAccHead_PumpType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PDAccHead_C)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PDAccHead_FluidType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PDAccHead_K)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PDAccHead_SpeedRPM)))

            If Not CustomJctDataOnly Then
                ' The reverse flow flag is written only in the full form, in the middle of fields
                ' that are always present.
                stringbuild.Append("," & CDecimalWrite(ToSTR(ReverseFlowAllowed)))
            End If

            stringbuild.Append("," & CDecimalWrite(ToSTR(RotationalInertiaType)))

            ' The positive displacement flow type, head count and speed come before the
            ' pump-as-turbine group that follows.
            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_FlowrateType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_NumHeads)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_SpeedRPM)))

            ' The pump-as-turbine settings start with a known-curve flag. Only the minimum flow
            ' rate carries a units field.
            stringbuild.Append("," & CBooleanWrite(PAT_CurveKnown))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PAT_MinFlowrate)))
            stringbuild.Append("," & PAT_MinFlowrateUnits.Trim)
            stringbuild.Append("," & CDecimalWrite(ToSTR(PAT_TurbineSpeed)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PAT_PumpSpeed)))


            ' These inertia estimate fields come after the rated values written earlier, because a
            ' reader expects them at this position.
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_FlowType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_PressType)))
            stringbuild.Append("," & CBooleanWrite(InertiaEstimate_isCustom))
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_NumStages)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_ImpellerMax)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(InertiaEstimate_ImpellerActual)))
            stringbuild.Append("," & InertiaEstimate_ImpellerUnits.Trim)

            ' The four-quadrant transform settings are six unitless numbers, written in a fixed
            ' order.
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadEntry_TransformType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadEntry_TransformFlowType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadEntry_TransformFlow)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadEntry_TransformPressureType)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadEntry_TransformPressure)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(FourQuadEntry_TransformTestedOP)))


            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_Bore)))
            stringbuild.Append("," & PD_BoreUnits.Trim)

            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_Stroke)))
            stringbuild.Append("," & PD_StrokeUnits.Trim)
            ' The rod length is passed to CDecimalWrite without ToSTR, as are the rod diameter and
            ' the crank end clearance volume below.
            stringbuild.Append("," & CDecimalWrite(PD_RodLength))
            stringbuild.Append("," & PD_RodLengthUnits.Trim)


            ' The startup speed type is turned into text with ToString before CDecimalWrite. The
            ' reference inlet values that follow skip ToSTR.
            stringbuild.Append("," & CDecimalWrite(StartupSpeedType.ToString))
            stringbuild.Append("," & CDecimalWrite(SynchronousMotorSpeedRPM))

            stringbuild.Append("," & CDecimalWrite(RefInletConditionsType))
            stringbuild.Append("," & CDecimalWrite(RefInletPressure))
            stringbuild.Append("," & CDecimalWrite(RefInletTemperature))
            stringbuild.Append("," & RefInletPressureUnits.Trim)
            stringbuild.Append("," & RefInletTemperatureUnits.Trim)
            ' Automatic four-quadrant selection is a flag written with CBooleanWrite, so it
            ' appears in boolean form rather than as a number.
            stringbuild.Append("," & CBooleanWrite(FourQuadAutomaticSelection))

            If Not CustomJctDataOnly Then

                ' The submerged depth and its units are written only in the full form, separate
                ' from the other submerged pump fields.
                stringbuild.Append("," & CDecimalWrite(ToSTR(SubmergedPumpDepth)))
                stringbuild.Append("," & SubmergedPumpDepthUnits.Trim)

            End If

            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_ClearanceVolume)))
            stringbuild.Append("," & PD_ClearanceVolumeUnits.Trim)

            ' Four valve timing angles are written in this order: suction opening, suction
            ' closing, discharge opening, discharge closing.
            stringbuild.Append("," & CDecimalWrite(ToSTR(SuctionValve_OpeningAngle)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(SuctionValve_ClosingAngle)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(DischargeValve_OpeningAngle)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(DischargeValve_ClosingAngle)))

            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_InitialCrankAngleOffset)))

            stringbuild.Append("," & CDecimalWrite(PD_RodDiameter))
            stringbuild.Append("," & PD_RodDiameterUnits.Trim)

            stringbuild.Append("," & CDecimalWrite(PD_CrankEndClearanceVolume))
            stringbuild.Append("," & PD_CrankEndClearanceVolumeUnits.Trim)

            ' The cylinder arrangement is written as a number, while the double-acting setting is
            ' written as a flag.
            stringbuild.Append("," & CDecimalWrite(ToSTR(PD_CylinderArrangement)))
            stringbuild.Append("," & CBooleanWrite(PD_CylindersAreDoubleActing))

            ' The estimated-timing flag is followed by the clearance percentage and pressure rise
            ' used for that estimate. Only the pressure rise carries units.
            stringbuild.Append("," & CBooleanWrite(isValveTimingEstimated))
            stringbuild.Append("," & CDecimalWrite(ToSTR(ClearancePercent_ForValveTimingEstimate)))
            stringbuild.Append("," & CDecimalWrite(ToSTR(PressureRise_ForValveTimingEstimate)))
            stringbuild.Append("," & PressureRiseUnits_ForValveTimingEstimate.Trim)

            ' The assembled text is taken only after every append has succeeded.
            retstr = stringbuild.ToString
        Catch ex As Exception

            ' The exception is logged and not rethrown, so callers must handle a Nothing return.
            WriteLog(ex)

        End Try

        ' Returns either the full serialized string or Nothing if any step failed.
        Return retstr

    End Function

End Class
