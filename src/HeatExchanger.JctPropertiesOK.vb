' Checks a heat exchanger junction's input, recording one labelled pass or fail entry for each
' property it checks in the mvarPropDefString and mvarPropDefStatus arrays. Each entry's slot is
' claimed by first incrementing mvarNumPropDefs. The checks run in a fixed order: the hydraulic
' loss model, a reference density for one loss type, the thermal model when heat transfer is
' modeled, the base area, a thermal link to another exchanger, and then the transient event
' settings. The Boolean result starts True and a failed check only clears it, so nearly every
' check still runs and records its entry after the first failure. Raw curve data is looked up
' through ComponentData.RawDataManager, junction tags through Workspace_Mod, and multi-condition
' events through TransientEventMod.
Option Strict Off
Option Explicit On


Imports System.Math

Partial Friend Class HeatExchanger

    ''' <summary>
    ''' Returns True only if no check below fails. Parent supplies the raw data file names for the
    ''' loss curve and the heat rate curve. mvarNumPropDefs is not reset here, so the entries are
    ''' appended after any already recorded in the arrays.
    ''' </summary>
    Public Overloads Function JctPropertiesOK(ByRef Parent As JunctionCommon, ByRef AllowExtendedResults As Boolean) As Boolean
        Dim i As Integer, TempResult As Boolean
        Dim DataSetIndex As Integer

        ' Set once up front and only ever assigned False afterwards, so a later passing check
        ' cannot undo an earlier failure.
        JctPropertiesOK = True

        ' This first slot is shared by the loss types. It keeps the label Loss Value for the value
        ' and curve cases, and the tube-geometry cases below relabel it.
        mvarNumPropDefs = mvarNumPropDefs + 1
        mvarPropDefString(mvarNumPropDefs) = "Loss Value"
        ' LossType decides which inputs the hydraulic loss needs before any thermal checks run.
        Select Case LossType

            Case LossTypeEnum.LossValue
                ' Zero is accepted; only a negative user loss fails.
                If mvarUserLossValue < 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If

            Case LossTypeEnum.LossCoeff, LossTypeEnum.MassFlowRate
                ' TempResult becomes True only when usable curve data is found by one of the two
                ' routes below.
                TempResult = False
                If CurveFitType = CurveFitTypeEnum.RawData Then
                    ' Raw data mode: the file named on the parent junction must map to a data set
                    ' index above zero, and that set must hold at least two points. For example, a
                    ' file with a single point leaves TempResult False and the entry fails.
                    DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(Parent.RawDataFileName)
                    If DataSetIndex > 0 Then
                        If ComponentData.RawDataManager(DataSetIndex).NumDataPoints > 1 Then
                            TempResult = True
                        End If
                    End If
                Else
                    ' Fitted-curve mode: one nonzero constant among the first NumCurveFitConsts is
                    ' enough. For example, constants 0, 0, 3.2 pass at index 2 and the loop exits
                    ' early; all zeros fail.
                    For i = 0 To NumCurveFitConsts - 1
                        If mvarCurveFitConstant(i) <> 0 Then
                            TempResult = True
                            Exit For
                        End If
                    Next i
                End If
                If Not TempResult Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If

            Case LossTypeEnum.HeatExchLossCoeffRatedFlowCols, LossTypeEnum.HeatExchLossCoeffVsFlow
                ' Relabels the slot claimed at the top. The tube diameter must be positive and
                ' carry known units.
                mvarPropDefString(mvarNumPropDefs) = "Tube Inner Diameter"
                If TubeID <= 0 Or Not CommonStrings.UnitsExist(TubeIDUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If
                ' Each further tube-geometry property claims its own slot by incrementing the
                ' counter before writing its label, which keeps the label and status of a property
                ' at the same index.
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Roughness/Friction"
                ' User-entered roughness or friction needs units, and roughness types 3 and 4 also
                ' reject a zero Roughness value. Any other roughness type passes.
                If (RoughnessType = RoughnessTypeEnum.UserEquivSandRough Or RoughnessType = RoughnessTypeEnum.UserFriction) And Not CommonStrings.UnitsExist(RoughnessUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                ElseIf RoughnessType = 3 And Roughness = 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                ElseIf RoughnessType = 4 And Roughness = 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Number of Tubes and Passes"
                ' Both counts must be at least one; either being zero or negative fails the single
                ' shared entry.
                If TotalNumTubes <= 0 Or NumPasses <= 0 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Percent Blocked Tubes"
                ' Inclusive range: 0 and 100 both pass, while 100.5 or -1 fail.
                If PctBlockedTubes < 0 Or PctBlockedTubes > 100 Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Tube Length"
                If TubeLengthPerPass <= 0 Or Not CommonStrings.UnitsExist(TubeLengthUnits) Then
                    JctPropertiesOK = False
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                Else
                    mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                End If

            Case LossTypeEnum.ZeroLoss
                '    no heat exchanger loss term: nothing to check
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK

        End Select

        ' Second pass over LossType: only the rated-flow heat exchanger loss adds a Reference
        ' Density entry, and other loss types add nothing here.
        Select Case LossType
            Case LossTypeEnum.HeatExchLossCoeffRatedFlowCols

                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Reference Density"
                Select Case RefDensityType

                    ' No correction and water at standard conditions need no further input, so
                    ' they always pass.
                    Case refdensityEnum.NoCorrection

                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK

                    Case refdensityEnum.WaterAtSTP

                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK

                    Case refdensityEnum.UserSpecified

                        ' A user-specified density must be positive and have known units.
                        If RefDensityUserValue <= 0 Or Not CommonStrings.UnitsExist(RefDensityUserUnits) Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                        End If


                End Select

            Case Else
                '            No check needed for other types

        End Select

        ' All thermal checks, including the design factor at the end of this block, are skipped
        ' when the model does not include heat transfer.
        If Output_Mod.IsHeatTransferModeled() Then

            Select Case HexType

                Case HexTypeEnum.DesignBasisHeatRate

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Heat Rate"
                    ' The single-value heat modes test only that the unit is known; the entered
                    ' number itself is not range-checked here.
                    If Not CommonStrings.UnitsExist(HeatRateUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If

                ' Discharge temperature and discharge quality share one entry labelled Discharge
                ' Temperature.
                Case HexTypeEnum.DischargeTemperature, HexTypeEnum.DischargeQuality

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Discharge Temperature"
                    If Not CommonStrings.UnitsExist(HeatRateUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If

                Case HexTypeEnum.TemperatureRise

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Temperature Rise"
                    If Not CommonStrings.UnitsExist(HeatRateUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If

                Case HexTypeEnum.EnthalpyRise

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Enthalpy Rise"
                    If Not CommonStrings.UnitsExist(HeatRateUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If

                Case HexTypeEnum.VariableHeatRate

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    ' Needs both known curve units and usable heat rate curve data, and both
                    ' checks write the status of this one slot.
                    mvarPropDefString(mvarNumPropDefs) = "Variable Heat Rate Data"
                    If Not CommonStrings.UnitsExist(HeatRateCurveUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If
                    ' Same curve-data test as for the loss curve, but against the heat rate raw
                    ' data file and the heat rate constants. The CurveFitType setting that governs
                    ' the loss curve also chooses between raw data and constants here.
                    TempResult = False
                    If CurveFitType = CurveFitTypeEnum.RawData Then
                        DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(Parent.JHeatExch.HeatRateRawDataFileName)
                        If DataSetIndex > 0 Then
                            If ComponentData.RawDataManager(DataSetIndex).NumDataPoints > 1 Then
                                TempResult = True
                            End If
                        End If
                    Else
                        For i = 0 To NumHeatRateCurveFitConsts - 1
                            If mvarHeatRateCurveFitConstant(i) <> 0 Then
                                TempResult = True
                                Exit For
                            End If
                        Next i
                    End If
                    If Not TempResult Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If


                ' The range covers every enum value from PartialVaporization through
                ' AdjustedDischargeStatus inclusive, plus MaxEvapHeatRate, so reordering that enum
                ' changes which modes reach these checks.
                Case HexTypeEnum.PartialVaporization To HexTypeEnum.AdjustedDischargeStatus, HexTypeEnum.MaxEvapHeatRate

                    '            Get the secondary fluid mass flow, heat capacity and inlet temp data
                    '            This data is not needed if the two fluids are to be linked.

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Secondary Fluid Flow Rate"
                    ' Fails only when units are missing and no thermal link is set, so a positive
                    ' LinkThermalToHexNumber waives each secondary fluid input. For example,
                    ' missing units with link 5 pass, and missing units with link 0 fail.
                    If Not CommonStrings.UnitsExist(SecondFlowRateUnits) And LinkThermalToHexNumber <= 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Secondary Fluid Specific Heat"
                    If Not CommonStrings.UnitsExist(SecondSpecificHeatUnits) And LinkThermalToHexNumber <= 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If
                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Secondary Fluid Inlet Temp."
                    If Not CommonStrings.UnitsExist(SecondInletTempUnits) And LinkThermalToHexNumber <= 0 Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Secondary Convection Coef."
                    ' Needed only when U is estimated. All three conditions must hold to fail, and
                    ' AndAlso stops evaluating at the first false one.
                    If Not CommonStrings.UnitsExist(SecondConvectionCoefficientUnits) AndAlso
                        LinkThermalToHexNumber <= 0 AndAlso
                        OverallUCalculationMode = OverallUMode.Estimated Then

                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If

                    mvarNumPropDefs = mvarNumPropDefs + 1
                    mvarPropDefString(mvarNumPropDefs) = "Heat Transfer Area"
                    ' Unlike the secondary fluid inputs, the area is required even when the
                    ' exchanger is thermally linked.
                    If Not CommonStrings.UnitsExist(SecondAreaUnits) Then
                        JctPropertiesOK = False
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                    Else
                        mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                    End If


                    ' Each way of obtaining the overall heat transfer coefficient adds its own
                    ' entries after the common secondary-side ones.
                    Select Case OverallUCalculationMode

                        Case OverallUMode.Constant
                            '                For constant overall heat transfer coefficient option, get data

                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Overall Heat Transfer Coef."
                            ' Only unit presence is tested for the constant U value.
                            If Not CommonStrings.UnitsExist(SecondConvCoefficientUnits) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If

                        Case OverallUMode.VaryWithFlow
                            '                Calculate U using alternate heat rate data

                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Overall Heat Transfer Coef."

                            ' overall U can't be linked!
                            If LinkThermalToHexNumber > 0 Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                                ' Exit Select leaves the OverallUCalculationMode Select, so the
                                ' curve test is skipped but the design factor check below still
                                ' runs.
                                Exit Select
                            End If
                            ' The U curve reuses the heat rate raw data file and heat rate
                            ' constants, with the same rule: two or more raw points, or any
                            ' nonzero constant.
                            TempResult = False
                            If CurveFitType = CurveFitTypeEnum.RawData Then
                                DataSetIndex = ComponentData.RawDataManager.GetDataSetIndex(Parent.JHeatExch.HeatRateRawDataFileName)
                                If DataSetIndex > 0 Then
                                    If ComponentData.RawDataManager(DataSetIndex).NumDataPoints > 1 Then
                                        TempResult = True
                                    End If
                                End If
                            Else
                                For i = 0 To NumHeatRateCurveFitConsts - 1
                                    If mvarHeatRateCurveFitConstant(i) <> 0 Then
                                        TempResult = True
                                        Exit For
                                    End If
                                Next i
                            End If
                            If Not TempResult Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If


                        Case OverallUMode.Estimated

                            ' The estimated U needs wall and reference-flow inputs. Each of the
                            ' next five is checked for known units only, not for its value.
                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Metal Conductivity"
                            If Not CommonStrings.UnitsExist(MetalConductivityUnits) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If

                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Metal Thickness"
                            If Not CommonStrings.UnitsExist(MetalThicknessUnits) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If

                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Reference Convection Coef."
                            If Not CommonStrings.UnitsExist(ConvectionCoeffUnits_Ref) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If
                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Reference Mass Flow"
                            If Not CommonStrings.UnitsExist(MassFlowUnits_Ref) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If

                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Reference Dynamic Viscosity"
                            If Not CommonStrings.UnitsExist(DynamicViscosityUnits_Ref) Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If

                            mvarNumPropDefs = mvarNumPropDefs + 1
                            mvarPropDefString(mvarNumPropDefs) = "Reynolds No. Ratio Exponent"
                            ' The exponent must be strictly positive; zero fails.
                            If ReynoldsRatioExponent <= 0 Then
                                JctPropertiesOK = False
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Else
                                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                            End If

                        Case Else
                            Throw New NotImplementedException

                    End Select

            End Select

            ' Added for every heat exchanger type once heat transfer is modeled, including types
            ' with no case above. The factor must be positive.
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Design Factor Heat Transfer"
            If DesignFactorHeatTransfer <= 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If

        End If

        '    Is Base Area defined?
        If mvarBaseAreaType >= BaseAreaTypeEnum.Entered Then
            ' Any base area type at or above Entered needs a positive value with known units;
            ' lower types add no entry.
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Base Area"
            If mvarBaseAreaValue <= 0 Or Not CommonStrings.UnitsExist(mvarBaseAreaUnits) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If
        End If

        ' Checked only when a link is set, so a zero or negative number adds no entry.
        If LinkThermalToHexNumber > 0 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Thermal Link to Heat Exchanger"
            ' The link is given as a junction tag, and a zero index from JctIndexFromTag fails the
            ' entry.
            If Workspace_Mod.JctIndexFromTag(LinkThermalToHexNumber) = 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If
        End If

        ' check for proper absolute time entry
        If AbsoluteTime >= 1 And Pipe_Mod.EventParameterType(EventParameter(0)) <= UOMConstants.ClockTime Then
            ' With AbsoluteTime exactly 1 the entry has no First in its label. With 2 or more it
            ' is labelled First, and the second event gets its own entries below. For example,
            ' AbsoluteTime 2 yields First Event Value and Second Event Value.
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Value"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Value"
            End If
            ' Reached only when the first event's parameter type is at or below
            ' UOMConstants.ClockTime; other parameter types add no value entry.
            If Not CommonStrings.UnitsExist(EventValueUnits(0)) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If
        End If
        ' Same rule for the second event, reading index 1 of EventParameter and EventValueUnits.
        If AbsoluteTime >= 2 And Pipe_Mod.EventParameterType(EventParameter(1)) <= UOMConstants.ClockTime Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Value"
            If Not CommonStrings.UnitsExist(EventValueUnits(1)) Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If
        End If

        ' Operator entries are added whenever the event is present, whatever its parameter type.
        If AbsoluteTime >= 1 Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Event Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Operator"
            End If
            ' An equal-to operator or a negative operator fails, and any other value passes.
            If EventOperator(0) = GlobalDeclarations.operatorEnum.operatorEqualTo Or EventOperator(0) < 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If
        End If
        If AbsoluteTime >= 2 Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Operator"
            If EventOperator(1) = GlobalDeclarations.operatorEnum.operatorEqualTo Or EventOperator(1) < 0 Then
                JctPropertiesOK = False
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
            Else
                mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
            End If
        End If

        ' For a multi-condition event, EventOperator(0) is used as the number of a multi-condition
        ' set rather than compared as an operator.
        If AbsoluteTime >= 1 And EventParameter(0) = UOMConstants.Multi_condition Then
            If AbsoluteTime = 1 Then
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "Multi-Condition Operator"
            Else
                mvarNumPropDefs = mvarNumPropDefs + 1
                mvarPropDefString(mvarNumPropDefs) = "First Event Multi-Condition Operator"
            End If
            ' Only positive numbers are looked up.
            If EventOperator(0) > 0 Then
                Dim multicondition As TransientEventMultiCondition
                ' The key is M plus the number padded to three digits, so 7 gives M007 and 42
                ' gives M042.
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(0), "000")) Then
                    multicondition = TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(0), "000"))
                    ' Each member event is looked up by name in TransientEventSimpleList, and its
                    ' own operator is checked.
                    For Each eventname As String In multicondition.Events
                        ' Any member event using operatorEqualTo clears JctPropertiesOK and marks
                        ' the slot status, and the check ends there.
                        If TransientEventMod.TransientEventSimpleList(eventname).Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                        End If
                    Next eventname

                End If
            End If
        End If

        ' Repeats the multi-condition check for the second event using EventOperator(1).
        If AbsoluteTime >= 2 And EventParameter(1) = UOMConstants.Multi_condition Then
            mvarNumPropDefs = mvarNumPropDefs + 1
            mvarPropDefString(mvarNumPropDefs) = "Second Event Multi-Condition Operator"
            If EventOperator(1) > 0 Then
                Dim multicondition As TransientEventMultiCondition
                If TransientEventMod.TransientEventMultiConditionList.ContainsKey("M" & Format(EventOperator(1), "000")) Then
                    multicondition = TransientEventMod.TransientEventMultiConditionList("M" & Format(EventOperator(1), "000"))
                    For Each eventname As String In multicondition.Events
                        If TransientEventMod.TransientEventSimpleList(eventname).Data.EventOperator = GlobalDeclarations.operatorEnum.operatorEqualTo Then
                            JctPropertiesOK = False
                            mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefNotOK
                            ' Stops at the first member event with an equal-to operator, so later
                            ' members cannot overwrite the failure status with OK.
                            Exit For
                        Else
                            mvarPropDefStatus(mvarNumPropDefs) = ReturnCodeEnum.PropDefOK
                        End If
                    Next eventname

                End If
            End If
        End If

    End Function


End Class
