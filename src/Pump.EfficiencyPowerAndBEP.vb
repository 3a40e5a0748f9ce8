Partial Friend Class Pump

    'Configurations for a pump

    'Look up flag

    'Property defs for Action/Settings panel

    ''' <summary>
    ''' Return the string that removes all non-custom strings in argument input
    ''' </summary>
    ''' <param name="InString">Data to strip</param>
    ''' <returns>String. Only custom data.</returns>
    ''' <remarks>Called by:   Trans_GisJunction
    ''' Calls:     CountCharacterOccurence
    '''            NullFieldInString
    '''            ReplaceStringWithString</remarks>
    Public Function RemoveNonCustomData(ByRef InString As String) As String

        ' In EXE_Mode a failing step is skipped and the string built so far is still returned.
        If EXE_Mode Then On Error Resume Next

        'Purpose: Pressure rise model does not save pump curve data, therefore we
        'need to null these strings. Also parameters that are not documentred in Arrow FEH
        'are nulled

        'Declaration

        Dim outstring As String
        Dim BuildData As String
        Dim FieldNumber As Integer
        Dim NumCommas As Integer
        Dim i As Integer

        'Find and replace string
        outstring = InString

        'Perform nulls: Commas first!
        outstring = ReplaceStringWithString(outstring, "RDS", "", True)

        ' These fixed positions come before the config block and are not shifted by NumCommas.
        ' No field number is adjusted after a null, so this relies on each null leaving the
        ' field count unchanged.
        outstring = NullFieldInString(outstring, 4, sepTypeEnum.SepTypeComma)  'Name of this pump
        outstring = NullFieldInString(outstring, 5, sepTypeEnum.SepTypeComma)  'Tagname of this pump
        outstring = NullFieldInString(outstring, 13, sepTypeEnum.SepTypeComma)     'Main seal drag

        'Null all variable (commas) First!
        NumCommas = 0
        ' Each comma in a config's BuildData adds one field to the saved record, so every
        ' field after the config block moves by NumCommas. With zero configs the loop is
        ' skipped and NumCommas stays 0.
        For i = 1 To mvarNumConfigs
            BuildData = mvarPumpConfig(i).BuildData(9999)
            NumCommas = NumCommas + CountCharacterOccurence(BuildData, ",")
        Next i

        ' Field numbers are counted after the config block. For example, two configs with 6
        ' and 4 commas give NumCommas 10, so fields 25 and 26 are nulled.
        FieldNumber = 15 + NumCommas
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)
        FieldNumber = 16 + NumCommas
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)

        'Upstream
        FieldNumber = 32 + NumCommas + NumSealDrags * 3 - 1
        ' Each seal drag adds three fields. With NumCommas 10 and NumSealDrags 2, this is
        ' 32+10+6-1 = 47, so fields 47 to 50 are nulled.
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)
        outstring = NullFieldInString(outstring, FieldNumber + 1, sepTypeEnum.SepTypeComma)  'DH
        outstring = NullFieldInString(outstring, FieldNumber + 2, sepTypeEnum.SepTypeComma)
        outstring = NullFieldInString(outstring, FieldNumber + 3, sepTypeEnum.SepTypeComma)

        'Downstream
        FieldNumber = 46 + NumCommas + NumSealDrags * 3 - 1
        ' Net offset is 40 plus the shifts. With NumCommas 10 and NumSealDrags 2, this nulls
        ' field 56.
        FieldNumber = FieldNumber - 5
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)

        'Upstream
        FieldNumber = 25 + NumCommas + NumSealDrags * 3 - 1
        ' With NumCommas 10 and NumSealDrags 2, this is 25+10+6-1 = 40, so fields 40 to 44 are
        ' nulled.
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)
        outstring = NullFieldInString(outstring, FieldNumber + 1, sepTypeEnum.SepTypeComma)  'Ptrign
        outstring = NullFieldInString(outstring, FieldNumber + 2, sepTypeEnum.SepTypeComma)
        outstring = NullFieldInString(outstring, FieldNumber + 3, sepTypeEnum.SepTypeComma)
        outstring = NullFieldInString(outstring, FieldNumber + 4, sepTypeEnum.SepTypeComma)
        'Downstream
        FieldNumber = 61
        FieldNumber = FieldNumber + NumCommas + NumSealDrags * 3 - 1
        ' Net offset is 55 plus the shifts. The same example gives field 71.
        FieldNumber = FieldNumber - 5
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)
        FieldNumber = 91 + NumCommas + NumSealDrags * 3 - 1
        ' Net offset is 85 plus the shifts. The same example gives field 101.
        FieldNumber = FieldNumber - 5
        outstring = NullFieldInString(outstring, FieldNumber, sepTypeEnum.SepTypeComma)

        ' InString is only read, so the caller's string is left as it was.
        Return outstring

    End Function

    ''' <summary>
    ''' Return the property defined string given input
    ''' </summary>
    Public Sub GetPropertyDefinedString(ByRef PrevLineNumber As Integer,
                                        ByRef ReturnStatus As Integer,
                                        ByRef DefinitionOnly As Boolean, 'Only returns the string for defs
                                        ByRef DefinedString As String)
        If EXE_Mode Then On Error Resume Next
        'Purpose: Load up a pump enrgy property definition back into the
        'action dialog (for VB6)

        Dim OriginalLowerLimit As Integer
        Dim NumStatus As Integer
        Dim i As Integer

        'Reload the lists
        If PrevLineNumber = -2 Then
            mvarNumPropDefs = 0
            ReDim Me.mvarPropDefString(100)
            ReDim Me.mvarPropDefStatus(100)
            Exit Sub
        End If

        'Get lower limit
        If PrevLineNumber < 0 Then
            OriginalLowerLimit = 1
        Else
            OriginalLowerLimit = PrevLineNumber + 1
        End If

        'If lower limit > upper limit then return null
        If OriginalLowerLimit > mvarNumPropDefs Then
            PrevLineNumber = 0
            DefinedString = ""
            Exit Sub
        End If

        'Extract the Lower Limit

        NumStatus = 0
        For i = OriginalLowerLimit To mvarNumPropDefs
            ' ReturnStatus 2 matches every entry whatever its status.
            If mvarPropDefStatus(i) = ReturnStatus Or ReturnStatus = 2 Then
                If PrevLineNumber < 0 Then
                    NumStatus = NumStatus + 1
                Else
                    If DefinitionOnly = True Then
                        DefinedString = mvarPropDefString(i)
                    Else 'Construct status string
                        If mvarPropDefStatus(i) = PropertyStatus.StatStatusUndefined Then
                            DefinedString = mvarPropDefString(i) & " = Undefined"
                        Else
                            DefinedString = mvarPropDefString(i) & " = Defined"
                        End If
                    End If
                    ' The found index is handed back so the next call resumes after it.
                    PrevLineNumber = i
                    Exit For
                End If
            Else
                ' In entry mode, reaching the last entry without a match ends the listing with
                ' PrevLineNumber 0.
                If i = mvarNumPropDefs And PrevLineNumber >= 0 Then
                    PrevLineNumber = 0
                    DefinedString = ""
                End If
            End If
        Next i

        'Jump out here and return the number of status = ReturnStatus that there are
        If PrevLineNumber < 0 Then
            ' The count comes back through PrevLineNumber. For example, statuses 1, 0, 1 with
            ' ReturnStatus 1 give 2.
            PrevLineNumber = NumStatus
            DefinedString = ""
            Exit Sub
        End If

    End Sub

    Public Function CalcEfficiency(ByRef LocalConfig As Integer,
     ByRef Flowrate As Double,
     Optional ByVal Density As Single = -1,
     Optional ByVal AllowEfficiencyOver100 As Boolean = False,
     Optional ByVal AllowEfficiencyZeroAndBelow As Boolean = False,
     Optional ByVal DoNotUseFourQuadrant As Boolean = True) As Double
        'Purpose: To calculate the efficiency of a pump configuration when all that
        '        we have is the head data
        '        Called by GetPerformancePoint_Gis on initialization
        '        Called by CalcPower, which is used by the SOLVER model
        '        This is now updated for the GIS only (EPS needs to use the other routine)
        '        This routine now uses the newer GetDataSet methodology (EPS too)
        CalcEfficiency = 0
        Dim Val As Double
        Dim HP As Double
        Dim tmpUK As Double


        Dim Speed As Double
        Dim uk As Double
        Dim tmpDensity As Double
        Dim ReturnStat As Integer
        Dim usestandardcurve As Boolean
        Dim IGV As Double

        Dim tmpHead As Double
        Dim tmpEff As Double
        Dim ppoint As Integer
        Dim tmpMinMax As Integer
        Dim i As Integer
        Dim UseStd As Boolean
        Dim Direction As Boolean

        Dim DT As Double

        ' A negative Density, which is the default -1, selects the fixed value 0.07.
        If Density < 0 Then
            tmpDensity = 0.07
        Else
            tmpDensity = Density
        End If

        ' An out-of-range LocalConfig returns 0. Config indexes run from 1 to mvarNumConfigs.
        If LocalConfig > 0 And LocalConfig <= mvarNumConfigs Then

            'Got a global match on data file name
            With mvarPumpConfig(LocalConfig)
                If .EfficiencyDataExists = True Then

                    Select Case PowerType
                        Case CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsInput
                            Select Case .EffCurveFitType
                                Case CodeBase.PumpConfig.effcurveSourceCons.effCurveEquation
                                    ' The efficiency is a polynomial in flow, c0 + c1*Q +
                                    ' c2*Q^2 and so on. For example, constants 10, 2 and -0.01
                                    ' at Q 50 give 10+100-25 = 85.
                                    For ppoint = 0 To .NumEffCurveFitConsts - 1
                                        CalcEfficiency = CalcEfficiency + .EffCurveFitConstant(ppoint) * Math.Pow(Flowrate, ppoint)
                                    Next ppoint

                                Case CodeBase.PumpConfig.effcurveSourceCons.effCurveData  'Raw data=true

                                    'Use this raw data
                                    HP = Flowrate
                                    ppoint = RawDataManager.GetDataSetIndex(.RawDataFileName)
                                    If ppoint > 0 Then
                                        ' Interpolation needs at least two points. With fewer,
                                        ' the value stays 0.
                                        If RawDataManager(ppoint).NumDataPoints > 1 Then
                                            CalcEfficiency = RawDataManager(ppoint).GetInterpolatedValue(HP, 2, True, False, 0)
                                        End If
                                    End If
                            End Select
                            'Efficiency curve fit is in % , convert to a decimal
                            CalcEfficiency = (CalcEfficiency * Convert_To_Decimal(PowerUnits)) * 100.0#

                        Case CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsPressure
                            ' CalcPower for a config with efficiency data and pressure power
                            ' type reads the power curve directly and never calls
                            ' CalcEfficiency. This branch therefore does not recurse.
                            Val = CalcPower(LocalConfig, Flowrate, tmpDensity) 'Power required in input units based on flow given
                            HP = Val * Convert_To_Btu_p_s(PowerUnits)

                            tmpUK = Flowrate

                            If IsStdNormFlow(FlowUnits) = True Then
                            End If

                            ' Standard flow converts straight to mass flow. Volume flow goes
                            ' through CFS times density, so 2 cfs at 0.07 gives 0.14.
                            If FlowType = FlowTypeEnum.TYPE_MASSFLOW Then
                                tmpUK = Flowrate * Convert_To_lbm_s(FlowUnits, -1, -1)
                            Else
                                tmpUK = Flowrate * Convert_To_CFS(FlowUnits) * tmpDensity
                            End If

                            Val = CalcCompressorIdealPower(ParentJctIndex, False, tmpUK, False)
                            If Val > 0 Then
                                ' If HP is 0 while Val is positive, the Double division gives
                                ' positive infinity. The clamp below turns that into 100
                                ' unless AllowEfficiencyOver100 is set.
                                CalcEfficiency = (Val / HP) * 100 'Efficiency in percent is this ratio
                            Else
                                CalcEfficiency = 0
                            End If
                    End Select

                Else 'Eff data not available in this configuration
                    ' A config without efficiency data is treated as 100% efficient.
                    CalcEfficiency = 100
                End If
            End With

        End If

        ' Results are kept within 0 to 100 unless the caller allows otherwise.
        If CalcEfficiency < 0 And AllowEfficiencyZeroAndBelow = False Then
            CalcEfficiency = 0 'Force to nonnegative
        End If

        If CalcEfficiency > 100 And AllowEfficiencyOver100 = False Then
            CalcEfficiency = 100 'Force to 100% efficiency
        End If

    End Function

    ''' <summary>
    ''' The return type is Object. ParentJctIndex 0 gives a fixed value. Otherwise the
    ''' junction's solver density is used when it is positive, and getDensity(0) when it is not.
    ''' </summary>
    Public Function GetCurveRefDensity() 'Added 3/26/19
        If ParentJctIndex = 0 Then
            Return 62.375
        ElseIf JctObj(Math.Abs(ParentJctIndex)).CurveRefDensitySolver <= 0.0# Then
            Return getDensity(0)
        Else
            Return JctObj(Math.Abs(ParentJctIndex)).CurveRefDensitySolver
        End If
    End Function

    Public Function CalcPower(ByRef LocalConfig As Integer, ByRef Flowrate As Double, Optional ByVal Density As Single = -1) As Double
        'Purpose: To calculate the power of a pump configuration when all that
        '        we have is the head data
        'Calls:  CalcEfficiency
        '        CalcCompressorIdealPower
        Dim theclone As Pump
        Dim tmpIGV As Single
        Dim tmpEfficiency As Single
        Dim tmpDensity As Single
        Dim ReturnStat As Integer
        Dim QMinimal As Single
        Dim QVolE As Single
        Dim HPIDEAL As Double

        Dim tmpPtype As Integer
        Dim ppoint As Integer
        Dim tmpSngX As Single
        Dim eqnpower, hp As Double

        Dim IGV As Single
        Dim uk1 As Double
        Dim uk2 As Single
        Dim Direction As Boolean

        ' Flowrate is ByRef, so a negative flow is also set to 0 in the caller's variable.
        If Flowrate < 0 Then
            Flowrate = 0
        End If

        'Changes here for Solver;
        'Return the efficiency and the power we need to get
        If Density < 0 Then
            tmpDensity = 0.07
        Else
            tmpDensity = Density
        End If

        If LocalConfig > 0 And LocalConfig <= mvarNumConfigs Then

            'Got a global match on data file name
            With mvarPumpConfig(LocalConfig)

                If .EfficiencyDataExists = False Then
                    'Need to do all efficiency calcs here in one place
                    tmpEfficiency = 100        'Assume 100% efficient unless efficiency data has already been input
                    ' Without efficiency data the input-units path is forced, with 100 as the
                    ' efficiency.
                    tmpPtype = CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsInput
                Else
                    tmpPtype = PowerType

                End If
                Select Case tmpPtype
                    Case CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsInput
                        If tmpEfficiency = 0 Then
                            ' tmpEfficiency is still 0 only when efficiency data exists.
                            ' CalcEfficiency's input-units branch does not call CalcPower, so
                            ' this does not recurse. The Double result is narrowed to Single.
                            tmpEfficiency = CalcEfficiency(LocalConfig, Flowrate, tmpDensity)
                        End If

                        ' A FlowType other than volume or standard leaves uk2 at 0.
                        Select Case FlowType
                            Case FlowTypeEnum.TYPE_VOLFLOW
                                'Flow has to be lbm/sec
                                uk2 = Flowrate * Convert_To_CFS(FlowUnits) * tmpDensity 'Convert to lb/sec
                            Case FlowTypeEnum.TYPE_MASSFLOW
                                uk2 = Flowrate * Convert_To_lbm_s(FlowUnits, -1, -1)
                        End Select

                        ' Zero efficiency gives zero power instead of dividing.
                        If tmpEfficiency > 0 Then
                            HPIDEAL = CalcCompressorIdealPower(ParentJctIndex, False, uk2, False)
                            CalcPower = HPIDEAL / (tmpEfficiency / 100.0#)

                        Else
                            CalcPower = 0
                        End If
                    Case CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsPressure

                        ' In pressure units the power is read straight from the curve, using
                        ' the same polynomial or data form as efficiency.
                        Select Case .EffCurveFitType

                            Case CodeBase.PumpConfig.effcurveSourceCons.effCurveEquation
                                For ppoint = 0 To .NumEffCurveFitConsts - 1
                                    CalcPower = CalcPower + .EffCurveFitConstant(ppoint) * Math.Pow(Flowrate, ppoint)
                                Next ppoint

                            Case CodeBase.PumpConfig.effcurveSourceCons.effCurveData  'Raw data=true

                                'Use this raw data
                                tmpSngX = Flowrate
                                ppoint = RawDataManager.GetDataSetIndex(.RawDataFileName)
                                If ppoint > 0 Then
                                    If RawDataManager(ppoint).NumDataPoints > 1 Then
                                        CalcPower = RawDataManager(ppoint).GetInterpolatedValue(tmpSngX, 2, True, False, 0)
                                    End If
                                End If
                        End Select
                End Select
            End With

        End If

        ' Power is never returned negative.
        If CalcPower < 0 Then
            CalcPower = 0
        End If

    End Function

    ''' <summary>
    ''' Return the power 
    ''' </summary>
    ''' <param name="LocalConfig"></param>
    ''' <param name="MassFlowOnePump">lbm/s for power type flow or lbm/s for standard flow</param>
    ''' <param name="UseKnownSpeed">Default false
    ''' True will use KnownSpeed to calculate the power - should be called only when speedtype = speed.speedknown in ANS</param>
    ''' <param name="KnownSpeed">Default 0
    ''' Only used when UseKnowSpeed = true and speedtype = Speed.SpeedKnown
    ''' Should be called only when speedtype = speed.speedknown in ANS</param>
    ''' <returns>Double. Power based on input</returns>
    ''' <remarks>Called by  Outputs_Mod.CalculatePower,
    '''          ExportSelectedSystemToEpanet.buildInlineSpeedControlPipeLine,
    '''          FEH.frmPumpTank.DefaultButtonClick
    ''' 
    '''  Calls:  CalcEfficiency
    '''         CalcCompressorIdealPower</remarks>
    Public Function CalcPowerSolverUnits(LocalConfig As Integer, ByVal MassFlowOnePump As Double,
            Optional UseKnownSpeed As Boolean = False,
            Optional KnownSpeed As Double = Double.NaN,
            Optional ForceUseOfStandardPumpCurve As Boolean = False) As Double

    End Function

    ''' <summary>
    ''' Return the power  based on input flow for standard flow.
    ''' </summary>
    ''' <param name="LocalConfig"></param>
    ''' <param name="Flowrate">lbm/s for power type flow or lbm/s for standard flow</param>
    ''' <param name="DoNotUseFourQuadrant">Default true
    ''' True uses new four qudrant analysis.
    ''' False uses  old</param>
    ''' <returns>Double. Power based on input</returns>
    ''' <remarks>Called by:  This method is not used so it is deadcode except for
    ''' Reports.Trans_Output (which isnt called by EPS or GIS
    '''        Outputs_Mod.CalcPumpandTankPower
    '''        PumpTank_Screen.Alternate_Pump_Power
    '''        PumpTank_Screen.DefaultButtonClick
    '''        
    ''' Calls:  CalcEfficiency
    '''        CalcCompressorIdealPower
    ''' </remarks>
    Public Function CalcPowerSolverUnits_DEAD(ByRef LocalConfig As Integer,
     ByRef Flowrate As Double, Optional ByVal DoNotUseFourQuadrant As Boolean = True) As Double
        'Purpose: To calculate the power (kW or cfs*ft) of a pump configuration based on
        '        input flowrate (CFS or GPM and cfs for standard flow --- NOT Lb/sec
        '        This routine is used by grid (EPS) and Arrow (not used in current
        '        graphic profiling models).  Called by PumpTank_Screen.DefaultButtonClick on
        '        initialized (single loop only)


    End Function

    'New field for configuration that have measured efficiency data in one of the three units.  The other
    'two units can be filled in by user.  These are thought to be the BEP flow and head or pressure
    'values that correspond to the maximum efficiency
    Public Sub UpdateBEP(ByRef LocalConfig As Integer, Optional ByVal MaxFlow As Double = 0, Optional ByRef Density As Single = -1, Optional ByRef MaxEfficiency As Single = 0)
        'Initialize;
        mvarBEP_Flow = 0
        mvarBEP_DH = 0
        mvarMaxEfficiency = 0

        If LocalConfig > 0 Then
            ' This refreshes EfficiencyDataExists before it is read below.
            mvarPumpConfig(LocalConfig).UpdateCheckForDataExist()
        End If

        Dim RetStat As Integer
        Dim ppoint As Integer
        Dim tmpDensity As Single
        If Density < 0 Then
            tmpDensity = 0.07
        Else
            tmpDensity = Density
        End If

        Dim x_lower As Double
        Dim x_upper As Double
        Dim iter As Integer
        Dim t1 As Double
        Dim t2 As Double
        Dim approx As Double
        Dim fapprox As Double
        Dim f2approx As Double
        Dim qqq As Double

        'Added code to just return if units = s or sft for the useruits. handles passing "sft"
        If LocalConfig > 0 And LocalConfig <= mvarNumConfigs Then

            'Got a global match on data file name
            With mvarPumpConfig(LocalConfig)
                ' User-entered BEP units take priority. The flow is used as entered and
                ' MaxEfficiency is left unchanged.
                If UnitsExist(.BEPUserUnits) Then
                    mvarBEP_Flow = .BEPUser
                    Exit Sub
                End If

                If .EfficiencyDataExists = False Then
                    Exit Sub
                End If
                ' The pressure power type is skipped while LoadFlag is set.
                If PowerType = CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsPressure And LoadFlag = True Then
                    Exit Sub
                End If

                If PowerType = CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsInput And .EffCurveFitType = CodeBase.PumpConfig.effcurveSourceCons.effCurveData Then
                    ppoint = RawDataManager.GetDataSetIndex(.RawDataFileName)
                    If ppoint > 0 Then
                        If RawDataManager(ppoint).NumDataPoints > 1 Then
                            mvarBEP_Flow = RawDataManager(ppoint).GetIndependentAtMaxValue(3)
                        End If
                    End If

                ElseIf PowerType = CodeBase.PumpConfig.pumpUnitsCons.pumpUnitsInput And .EffCurveFitType = CodeBase.PumpConfig.effcurveSourceCons.effCurveEquation Then 'Equation
                    ' The arrays have NumEffCurveFitConsts+1 and NumCurveFitConsts+1 slots.
                    ' Only indexes 0 to N-1 are filled.
                    Dim effCoefs(.NumEffCurveFitConsts) As Single
                    Dim curvecoefs(.NumCurveFitConsts) As Single
                    For ppoint = 0 To .NumEffCurveFitConsts - 1
                        effCoefs(ppoint) = .EffCurveFitConstant(ppoint)
                    Next ppoint
                    For ppoint = 0 To .NumCurveFitConsts - 1
                        curvecoefs(ppoint) = .CurveFitConstant(ppoint)
                    Next ppoint
                    ' The upper bound is the zero of the head curve, then MaxGraphX, then 50,
                    ' and RunoutFlow caps it below.
                    If MaxFlow = 0 Then
                        MaxFlow = FindPumpCurveZero(curvecoefs, .NumCurveFitConsts)
                        If MaxFlow <= 0 Then
                            If .MaxGraphX > 0 Then
                                MaxFlow = .MaxGraphX
                            Else
                                MaxFlow = 50
                            End If
                        End If
                    End If

                    If .RunoutFlow > 0 Then
                        If MaxFlow > .RunoutFlow Then
                            MaxFlow = .RunoutFlow
                        End If
                    End If

                    mvarBEP_Flow = FindPolyEfficiencyCurveMax(effCoefs, .NumEffCurveFitConsts, CSng(MaxFlow))
                    ' MaxEfficiency is ByRef and reaches the caller.
                    MaxEfficiency = CalcEfficiency(LocalConfig, mvarBEP_Flow, tmpDensity)
                Else 'Power type is efficiency and we dont have custom data
                    If .EffCurveFitType = CodeBase.PumpConfig.effcurveSourceCons.effCurveEquation Then
                        Dim effCoefs(.NumEffCurveFitConsts) As Single
                        Dim curvecoefs(.NumCurveFitConsts) As Single
                        For ppoint = 0 To .NumEffCurveFitConsts - 1
                            effCoefs(ppoint) = .EffCurveFitConstant(ppoint)
                        Next ppoint
                        For ppoint = 0 To .NumCurveFitConsts - 1
                            curvecoefs(ppoint) = .CurveFitConstant(ppoint)
                        Next ppoint
                        If MaxFlow = 0 Then
                            MaxFlow = FindPumpCurveZero(curvecoefs, .NumCurveFitConsts)
                            If MaxFlow <= 0 Then
                                If .MaxGraphX > 0 Then
                                    MaxFlow = .MaxGraphX
                                Else
                                    MaxFlow = 50
                                End If
                            End If
                        End If
                    Else
                        ppoint = RawDataManager.GetDataSetIndex(.RawDataFileName)
                        If ppoint > 0 Then
                            Dim tmpDataSet As RawDataSet
                            tmpDataSet = RawDataManager(ppoint)
                            If tmpDataSet.NumDataPoints > 1 Then
                                ' The last X value of the data set becomes the search bound.
                                MaxFlow = tmpDataSet.XValue(tmpDataSet.NumDataPoints)
                            End If
                            tmpDataSet = Nothing
                        End If
                    End If

                    If .RunoutFlow > 0 Then
                        If MaxFlow > .RunoutFlow Then
                            MaxFlow = .RunoutFlow 'Assume runout is just beyond the maximum efficiency point
                        End If
                    End If

                    MaxEfficiency = 0
                    Dim appNumber As String = ""
                    ' For app 6 with density 62.375 the search is skipped, so BEP flow and
                    ' MaxEfficiency stay 0.
                    If GetAppNumber(appNumber) = 6 AndAlso tmpDensity = 62.375 Then
                        'LIMIT perofrmance is too slow when maxflow is high, my maxflow calculation is jsut off it seems
                    Else
                        If MaxFlow > 0 Then
                            'Find the maximum point
                            x_lower = 0
                            x_upper = MaxFlow
                            iter = 0

                            Dim phi As Double = (1 + Math.Sqrt(5)) / 2
                            Dim x1 As Double
                            Dim x2 As Double
                            Dim fx1 As Double
                            Dim fx2 As Double
                            Dim maxiter As Integer = 10000
                            ' This is a golden-section search on 0 to MaxFlow. Each pass keeps
                            ' about 0.618 of the interval, so shrinking to 0.0001 of MaxFlow
                            ' takes about 20 passes, each with two CalcEfficiency calls. It
                            ' finds the maximum only when efficiency rises and then falls once
                            ' over the range. maxiter is a hard stop.
                            Do While Math.Abs(x_upper - x_lower) > 0.0001 * MaxFlow
                                x1 = x_upper - (x_upper - x_lower) / phi
                                x2 = x_lower + (x_upper - x_lower) / phi

                                ' AllowEfficiencyOver100 is True here so values above 100 stay
                                ' distinct and can be compared. If they were clamped, a region
                                ' over 100 would read as flat.
                                fx1 = CalcEfficiency(LocalConfig, x1, tmpDensity, True)
                                fx2 = CalcEfficiency(LocalConfig, x2, tmpDensity, True)

                                If (fx1 > fx2) Then 'Max is below maxflow
                                    x_upper = x2
                                ElseIf fx1 = 100 And fx2 = 100 Then
                                    'maybe this should always be included? We are saying choose the smallest
                                    'one here since we are more curious about BEP for Hammer and the predicted
                                    'BEP.  If eff is at 100 for some range in region just being calibrated, for graph
                                    'purposes we cant label that entire range, so smallest is better
                                    x_lower = x1
                                    x_upper = x2
                                    ' MaxEfficiency is fixed at 100 once any pass hits exactly
                                    ' 100 on both probes, so the recomputation after the loop
                                    ' is skipped.
                                    MaxEfficiency = 100
                                Else
                                    x_lower = x1
                                End If
                                iter += 1
                                If iter > maxiter Then
                                    Exit Do
                                End If
                            Loop

                            ' The BEP flow is the midpoint of the final interval.
                            mvarBEP_Flow = (x_upper + x_lower) / 2
                            If MaxEfficiency <> 100 Then
                                MaxEfficiency = CalcEfficiency(LocalConfig, mvarBEP_Flow, tmpDensity)
                            End If
                        End If 'if MAxFlow>0
                    End If 'If hammerNotUsedHere

                End If
            End With

        End If

    End Sub

    Public Sub ResetJctTypeMDToTempSettings(Optional ByRef ClearTempOnly As Boolean = False)
        If EXE_Mode Then On Error Resume Next
        'Purpose: Sets the JctType Pump mDParameters as they are set for the elmt
        'Called by:
        'InitializeVars_Mod.MakeDefaultJcts
        'InitializeVars_Mod.VerifyPumpLowerTankInJct
        'Calls:
        'LoadPumpMdFromJctObj

        Dim i As Integer

        If ClearTempOnly = True Then
            ' ClearTempOnly drops the snapshot and leaves the current parameters as they are.
            mvarMDStore = Nothing
        Else
            'Set to current settings
            Call ClearAllJctTypeMDParams()

            ' mvarMDStore is filled by MakeTempJctTypeMDSettings, which must have run since
            ' the last ClearTempOnly call.
            With mvarMDStore
                For i = 1 To .NumElements
                    Call SetJctTypeMDParam(.Element(i), True)
                Next i
            End With

        End If

    End Sub

    Public Sub MakeTempJctTypeMDSettings()
        'Purpose makes the current JctType MDSettins a temp so they can be restored temporarily
        'Called by: InitializeVars_Mod.MakeDefaultJcts (1x)
        '           CustomList_Screen.frmCustomList_Load (1x)
        'Calls:
        'LoadPumpMdFromJctObj

        If EXE_Mode Then On Error Resume Next

        Dim X As Integer

        ' Only one snapshot is kept, and a new one replaces any earlier one.
        mvarMDStore = Nothing

        mvarMDStore = New DynamicArray

        For X = 1 To mvarNumMDParameters
            mvarMDStore.AddElement(mvarMDParameters(X), -1)
        Next X

    End Sub

    Public Sub ClearAllJctTypeMDParams()
        If EXE_Mode Then On Error Resume Next
        'Purpose: Clear the prev settings
        '   Called by:
        'MaterialData_Screen.calcRes_Click
        'ResetPumpMDJctTypeToTemp
        'Calls:

        mvarNumMDParameters = 0
        ' This leaves slots 0 and 1 at 0. A count of 0 means none of them is in use.
        ReDim mvarMDParameters(1)

    End Sub

    Public Sub TransferMDSettings()
        If EXE_Mode Then On Error Resume Next
        'Purpose: Transfer the MD  settings
        'Called by:  ModifyLinkHeaderForExtensionModes
        '            CopySomeElementPropsFromElmtObjToJctObj
        'Calls:
        Dim X As Integer
        ' This copies from the shared AllJctTypeObj.JPump and replaces this pump's list. Index
        ' 0 is unused.
        With AllJctTypeObj.JPump
            mvarNumMDParameters = .NumMDParams
            ReDim mvarMDParameters(mvarNumMDParameters)
            For X = 1 To mvarNumMDParameters
                mvarMDParameters(X) = .MDParam(X)

            Next
        End With


    End Sub

End Class
