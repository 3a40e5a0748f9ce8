' Copies chosen settings from another junction's valve into this valve, one group of settings per
' checked row of a grid. Each checked row's RowData picks the group, and a Select Case copies it
' from SourceJct.JValve. LoadFlag is held True during the copy loop. It is then set False while
' the base area and loss factor are recomputed, and finally restored to the caller's value. Loss
' rows also move the parent junction's raw data reference through ComponentData.RawDataManager.
' Equivalent-length loss values can be derived from the upstream pipe in PipeObj. A transient row
' whose loss model does not match is logged on the parent junction instead of copied, and the
' function returns True when that happens.
Friend Partial Class Valve

#Region "DataGrid Copy Methods"

    ''' <summary>
    ''' Returns ModelMismatch, which is True only if at least one checked transient data row was
    ''' refused. Column 1 of GEGrid must hold the row checkbox and RowData must hold a
    ''' jctvalvelistItems value. SourceJct and GEGrid are ByRef but are only read.
    ''' </summary>
    Public Function CopyJctTypeDataFromGrid(ByRef SourceJct As JunctionCommon, ByRef GEGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic) As Boolean

        ' In EXE_Mode a failing statement is skipped and the copy carries on with the next one.
        ' Otherwise the error goes back to the caller part way through the copy.
        If EXE_Mode Then
            On Error Resume Next
        End If

        Dim i As Integer
        Dim RefResult As Integer
        Dim ColData As Object

        Dim f As Integer
        Dim s As String
        Dim s2 As String
        ' Holds the pair of equivalent length values derived from the upstream pipe, first in feet
        ' and then in EquivLengthUnits.
        Dim LossValue As Single
        Dim LossValue2 As Single
        Dim ModelMismatch As Boolean
        Dim SaveLoadFlag As Boolean


        ' Only the two transient data branches set this to True.
        ModelMismatch = False

        ' The caller's LoadFlag is saved here and put back at the end, so nesting this call inside
        ' a load keeps that state.
        SaveLoadFlag = LoadFlag
        LoadFlag = True

        With SourceJct.JValve
            ' Every row is scanned, starting at row 0. Unchecked rows are skipped, and checked
            ' rows whose RowData matches no case are ignored.
            For i = 0 To GEGrid.Rows - 1
                If GEGrid.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpChecked, i, 1) = C1.Win.C1FlexGrid.Classic.CellCheckedSettings.flexChecked Then

                    ' ColData is an Object, so the Select Case below compares it late-bound
                    ' against the enum values.
                    ColData = GEGrid.RowData(i)
                    Select Case ColData

                        ' Any of these seven loss rows copies the whole loss block. If several are
                        ' checked, the block is copied again with the same result, and the raw
                        ' data step does nothing on the later passes because the file names
                        ' already match.
                        Case jctvalvelistItems.jctvalvelistLossType, jctvalvelistItems.jctvalvelistLossValue, jctvalvelistItems.jctvalvelistLossConstants, jctvalvelistItems.jctvalvelistRefDensity, jctvalvelistItems.jctvalvelistLossValue2, jctvalvelistItems.jctvalvelistLossValue3, jctvalvelistItems.jctvalvelistDarby3KLossType
                            LossType = .LossType

                            PressureType = .PressureType
                            FlowType = .FlowType
                            PressureUnits = .PressureUnits
                            FlowUnits = .FlowUnits

                            MaxGraphX = .MaxGraphX
                            CvKvFromTable = .CvKvFromTable
                            PctOpen = .PctOpen
                            ValveSource = .ValveSource
                            AddLossID = .AddLossID
                            AddLossIndex = .AddLossIndex

                            CurveFitType = .CurveFitType
                            NumCurveFitConsts = .NumCurveFitConsts
                            ' Only the first NumCurveFitConsts entries are copied. For example,
                            ' with 3 constants, indices 0 to 2 are copied and any higher slots
                            ' keep this valve's old values. With 0 constants nothing is copied.
                            For f = 0 To NumCurveFitConsts - 1
                                mvarCurveFitConstant(f) = .CurveFitConstant(f)
                            Next

                            Darby3KLossType = .Darby3KLossType
                            EquivLengthLossType = .EquivLengthLossType
                            LossValueUser = .LossValueUser
                            LossValueUser2 = .LossValueUser2
                            LossValueUser3 = .LossValueUser3

                            RedPortType = .RedPortType
                            PortDia = .PortDia
                            RedPortUnits = .RedPortUnits

                            AngleSame = .AngleSame
                            InletAngle = .InletAngle
                            OutletAngle = .OutletAngle

                            ' Reference density settings are copied only for LossType 3. Any other
                            ' loss type resets them to NoCorrection with units "None", whatever
                            ' the source holds.
                            Select Case LossType
                                Case 3
                                    RefDensityType = .RefDensityType
                                    RefDensityUserValue = .RefDensityUserValue
                                    RefDensityUserUnits = .RefDensityUserUnits
                                Case Else
                                    RefDensityType = refdensityEnum.NoCorrection
                                    RefDensityUserUnits = "None"
                            End Select

                            With JctObj(ParentJctIndex)
                                ' The raw data reference moves only when the file names differ.
                                ' The old name's reference is removed for this junction number and
                                ' current scenario, and then the source's name gets a reference
                                ' added. Equal names leave the reference counts alone.
                                If .RawDataFileName <> SourceJct.RawDataFileName Then
                                    If CommonStrings.EmptyString(.RawDataFileName) = False Then
                                        ComponentData.RawDataManager.RemoveRawDataReference(.RawDataFileName, .Number, ComponentData.ScenarioMgr.CurrentNumber)
                                    End If
                                    .RawDataFileName = SourceJct.RawDataFileName
                                    If CommonStrings.EmptyString(.RawDataFileName) = False Then
                                        RefResult = ComponentData.RawDataManager.AddRawDataReference(.RawDataFileName, .Number, ComponentData.ScenarioMgr.CurrentNumber, 1)
                                        ' A result of 0 from AddRawDataReference leaves the
                                        ' junction pointing at "None" rather than at a file with
                                        ' no reference.
                                        If RefResult = 0 Then
                                            'there was a problem adding the rawdata reference - default to None
                                            .RawDataFileName = "None"
                                        End If
                                    End If
                                End If
                            End With

                        ' The existing open percent data is cleared first, so nothing of the old
                        ' table is left behind the copied one.
                        Case jctvalvelistItems.jctvalvelistOpenPct
                            ClearAllOpenPctData(False)
                            mvarOpenPctInfo.CopyMeFrom(.OpenPctInfo)
                            OpenPctProfile = .OpenPctProfile
                            CharRangeability = .CharRangeability

                        Case jctvalvelistItems.jctvalvelistBaseArea
                            BaseAreaType = .BaseAreaType
                            BaseAreaValue = .BaseAreaValue
                            BaseAreaUnits = .BaseAreaUnits

                        Case jctvalvelistItems.jctvalvelistExitPressure
                            ' Both the exit pressure and exit temperature rows set ExitType from
                            ' the same source value, so checking both gives the same result.
                            ExitType = SourceJct.JValve.ExitType
                            BackPressureType = SourceJct.JValve.BackPressureType
                            BackPressure = SourceJct.JValve.BackPressure
                            ' Unit strings are trimmed as they are copied.
                            BackPressureUnits = SourceJct.JValve.BackPressureUnits.Trim

                        Case jctvalvelistItems.jctvalvelistExitTemperature
                            ExitType = SourceJct.JValve.ExitType
                            BackTemperature = SourceJct.JValve.BackTemperature
                            BackTemperatureUnits = SourceJct.JValve.BackTemperatureUnits.Trim

                        Case jctvalvelistItems.jctvalvelistCdA
                            RestrictedArea = SourceJct.JValve.RestrictedArea
                            RestrictedAreaUnits = SourceJct.JValve.RestrictedAreaUnits.Trim

                        Case jctvalvelistItems.jctvalvelistFD
                            FD = SourceJct.JValve.FD

                        Case jctvalvelistItems.jctvalvelistFL
                            FL = SourceJct.JValve.FL

                        Case jctvalvelistItems.jctvalvelistID
                            ID = SourceJct.JValve.ID
                            IDUnits = SourceJct.JValve.IDUnits

                        Case jctvalvelistItems.jctvalvelistXT
                            ' XT is read and written on the input diameter basis.
                            XtSet(SourceJct.JValve.XT(diaChangeEnum.diaInput), diaChangeEnum.diaInput)

                        Case jctvalvelistItems.jctvalvelistOpenPctValue
                            ' Copies only the percent open value. The loss rows above also copy
                            ' PctOpen as part of their block.
                            PctOpen = SourceJct.JValve.PctOpen

                        Case jctvalvelistItems.jctvalvelistLossMultipliers
                            ' Multipliers are cleared and then copied. SetLossMultDiamUnitFactor
                            ' runs after the copy, so it works on the new multipliers.
                            ClearAllLossMultipliers(False)
                            mvarLossMultipliers.CopyMeFrom(.LossMultipliers)
                            SetLossMultDiamUnitFactor()

                        Case jctvalvelistItems.jctvalvelistOptFlag
                            OptimizeFlag = .OptimizeFlag

                        Case jctvalvelistItems.jctvalvelistLossSource
                            ValveSource = .ValveSource
                            ' Handbook keeps the source's AddLossID and AddLossIndex. Equivalent
                            ' length and any other source zero them.
                            If ValveSource = valveSourceEnum.valveSourceHandbook Then
                                AddLossID = .AddLossID
                                AddLossIndex = .AddLossIndex
                            ElseIf ValveSource = valveSourceEnum.valveSourceEquivLength Then
                                AddLossID = 0
                                AddLossIndex = 0
                                LossType = .LossType
                                EquivLengthLossType = .EquivLengthLossType
                                EquivLengthUnits = .EquivLengthUnits

                                ' An index of 0 or less means there is no upstream pipe to derive
                                ' values from, and the user loss values fall back to -1.
                                Dim upstrPipeIndex As Integer = JctObj(ParentJctIndex).GetUpstreamPipeIndex(False)

                                ' With EquivLengthLossType 3 the source's user values are copied
                                ' directly. Other types recompute the values from this junction's
                                ' own upstream pipe.
                                If EquivLengthLossType = 3 Then
                                    mvarUserLossValue = .mvarUserLossValue
                                    mvarUserLossValue2 = .mvarUserLossValue2
                                ElseIf upstrPipeIndex > 0 Then
                                    If PipeObj(upstrPipeIndex).RoughnessType = 3 Then
                                        ' IDFeet times 12 passes the reduced solver diameter in
                                        ' inches. For example, a 0.5 ft pipe gives 6. Roughness
                                        ' type 3 passes the pipe's Roughness, and other roughness
                                        ' types pass 120.
                                        EquivLengthLossTypeValues_Valves(EquivLengthLossType, PipeObj(upstrPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * 12, LossValue, LossValue2, PipeObj(upstrPipeIndex).Roughness)
                                    Else
                                        EquivLengthLossTypeValues_Valves(EquivLengthLossType, PipeObj(upstrPipeIndex).IDFeet(diaChangeEnum.diaSolverReduced) * 12, LossValue, LossValue2, 120)
                                    End If
                                    'The next two lines convert the previous result, which is in feet, to the equivalent length units.
                                    LossValue = LossValue * Units_Mod.Convert_From_Feet(EquivLengthUnits)
                                    ' Both values are scaled by the same factor, so they stay in
                                    ' the same units as EquivLengthUnits.
                                    LossValue2 = LossValue2 * Units_Mod.Convert_From_Feet(EquivLengthUnits)

                                    ' Only the first value is tested. A negative first value marks
                                    ' both stored values as -1, while a negative LossValue2 alone
                                    ' is stored as it is.
                                    If LossValue < 0 Then
                                        mvarUserLossValue = -1
                                        mvarUserLossValue2 = -1
                                    Else
                                        mvarUserLossValue = LossValue
                                        mvarUserLossValue2 = LossValue2
                                    End If
                                Else
                                    mvarUserLossValue = -1
                                    mvarUserLossValue2 = -1
                                End If
                            Else
                                AddLossID = 0
                                AddLossIndex = 0
                            End If

                        Case jctvalvelistItems.jctvalvelistFirstTransientData
                            ' The check uses this valve's current LossType. If a loss row earlier
                            ' in the grid has already copied the source's LossType, the types
                            ' match and the data is copied. Source data with "Percent" Y units is
                            ' copied whatever the loss types are. And does not short-circuit, so
                            ' YUnits(1) is read even when the types match.
                            If (LossType = .LossType) = False And .TransientData(0).YUnits(1) <> "Percent" Then
                                ' Loss type codes 0, 7, 1, 2 and 3 are mapped to names for the
                                ' message. Any other code leaves s as it was.
                                If LossType = 0 Then
                                    s = "Cv Constant"
                                ElseIf LossType = 7 Then
                                    s = "Kv Constant"
                                ElseIf LossType = 1 Then
                                    s = "K Constant"
                                ElseIf LossType = 2 Then
                                    s = "K Variable"
                                ElseIf LossType = 3 Then
                                    s = "Resistance Curve"
                                End If

                                If .LossType = 0 Then
                                    s2 = "Cv Constant"
                                ElseIf .LossType = 7 Then
                                    s2 = "Kv Constant"
                                ElseIf .LossType = 1 Then
                                    s2 = "K Constant"
                                ElseIf .LossType = 2 Then
                                    s2 = "K Variable"
                                ElseIf .LossType = 3 Then
                                    s2 = "Resistance Curve"
                                End If

                                ' Three lines are added to the parent junction's error list,
                                ' naming the junction number and both models. The loop continues
                                ' with the next row.
                                JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & CommonStrings.ToSTR(JctObj(ParentJctIndex).Number) & " - New Valve transient Loss Model (" & s2 & ") does not match original Valve Loss Model (" & s & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient Loss Model for J" & CommonStrings.ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Valve Loss Model")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & CommonStrings.ToSTR(JctObj(ParentJctIndex).Number) & " Loss Model.")
                                ModelMismatch = True
                            Else
                                ' Slot 0 is cleared first and then filled through the default
                                ' indexer. PctDependentValues is copied with it.
                                ClearAllTransientData(0, False, 1)
                                Me(0).CopyMeFrom(.TransientData(0))
                                PctDependentValues = .PctDependentValues
                            End If


                        Case jctvalvelistItems.jctvalvelistSecondTransientData
                            ' This is the same check as the first transient row, but it tests the
                            ' source's second transient slot.
                            If (LossType = .LossType) = False And .TransientData(1).YUnits(1) <> "Percent" Then
                                If LossType = 0 Then
                                    s = "Cv Constant"
                                ElseIf LossType = 7 Then
                                    s = "Kv Constant"
                                ElseIf LossType = 1 Then
                                    s = "K Constant"
                                ElseIf LossType = 2 Then
                                    s = "K Variable"
                                ElseIf LossType = 3 Then
                                    s = "Resistance Curve"
                                End If

                                If .LossType = 0 Then
                                    s2 = "Cv Constant"
                                ElseIf .LossType = 7 Then
                                    s2 = "Kv Constant"
                                ElseIf .LossType = 1 Then
                                    s2 = "K Constant"
                                ElseIf .LossType = 2 Then
                                    s2 = "K Variable"
                                ElseIf .LossType = 3 Then
                                    s2 = "Resistance Curve"
                                End If

                                JctObj(ParentJctIndex).AddStringToErrorArray("Junction J" & CommonStrings.ToSTR(JctObj(ParentJctIndex).Number) & " - New Valve transient Loss Model (" & s2 & ") does not match original Valve Loss Model (" & s & ").")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- Set the transient Loss Model for J" & CommonStrings.ToSTR(JctObj(ParentJctIndex).Number) & " by selecting the correct Valve Loss Model")
                                JctObj(ParentJctIndex).AddStringToErrorArray("  -- on the Loss Model tab, or by applying changes to the J" & CommonStrings.ToSTR(JctObj(ParentJctIndex).Number) & " Loss Model.")
                                ModelMismatch = True
                            Else
                                ' Slot 1 is cleared and refilled. PctDependentValues is copied
                                ' again, so the last transient row copied decides its value.
                                ClearAllTransientData(1, False, 1)
                                Me(1).CopyMeFrom(.TransientData(1))
                                PctDependentValues = .PctDependentValues
                            End If

                        Case jctvalvelistItems.jctvalvelistTransientSpecialCondition
                            TransientSpecialCondition = .TransientSpecialCondition

                        Case jctvalvelistItems.jctvalvelistRepeatTransient
                            ' Both repeat flags are copied together, even when only one transient
                            ' is in use.
                            RepeatTransient(0) = .RepeatTransient(0)
                            RepeatTransient(1) = .RepeatTransient(1)

                        Case jctvalvelistItems.jctvalvelistAbsoluteTime
                            AbsoluteTime = .AbsoluteTime

                        Case jctvalvelistItems.jctvalvelistFirstEvent
                            ' All eight fields of the first event are copied as one unit, so the
                            ' condition stays consistent.
                            EventParameter(0) = .EventParameter(0)
                            EventOperator(0) = .EventOperator(0)
                            EventValue(0) = .EventValue(0)
                            EventValueUnits(0) = .EventValueUnits(0)
                            EventFirstLocation(0) = .EventFirstLocation(0)
                            EventFirstObject(0) = .EventFirstObject(0)
                            EventSecondLocation(0) = .EventSecondLocation(0)
                            EventSecondObject(0) = .EventSecondObject(0)

                        Case jctvalvelistItems.jctvalvelistSecondEvent
                            ' The second event is copied the same way at index 1.
                            EventParameter(1) = .EventParameter(1)
                            EventOperator(1) = .EventOperator(1)
                            EventValue(1) = .EventValue(1)
                            EventValueUnits(1) = .EventValueUnits(1)
                            EventFirstLocation(1) = .EventFirstLocation(1)
                            EventFirstObject(1) = .EventFirstObject(1)
                            EventSecondLocation(1) = .EventSecondLocation(1)
                            EventSecondObject(1) = .EventSecondObject(1)

                        Case jctvalvelistItems.jctvalvelistGrove
                            GroveFlexflowUsed = .GroveFlexflowUsed

                        Case jctvalvelistItems.jctvalvelistFillDrainVentable
                            FillingDrainingVentable = .FillingDrainingVentable

                        Case jctvalvelistItems.jctvalvelistFillDrainCdA
                            ' Area and units are copied together, so the value keeps its own unit.
                            FillingDrainingCdArea = .FillingDrainingCdArea
                            FillingDrainingCdAreaUnits = .FillingDrainingCdAreaUnits

                        Case jctvalvelistItems.jctvalvelistFillDrainTemperature
                            FillingDrainingExternalTemperature = .FillingDrainingExternalTemperature
                            FillingDrainingExternalTemperatureUnits = .FillingDrainingExternalTemperatureUnits

                    End Select
                End If
            Next i
        End With

        ' The recalculation runs with LoadFlag False, and it runs after every call, even when no
        ' row was checked.
        LoadFlag = False
        CalcBaseArea()
        UpdateLossFactor(diaChangeEnum.diaInput)
        ' The caller's LoadFlag is put back after the recalculation.
        LoadFlag = SaveLoadFlag

        ' True tells the caller that messages were added to the parent junction's error list.
        Return ModelMismatch

    End Function

#End Region

End Class
