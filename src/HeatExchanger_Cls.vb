' Reads a heat exchanger junction's settings from a delimited data string in a fixed field order,
' then builds a temporary pipe object that carries the tube data. ParseJctTypeData moves through
' DataString using the shared position IPos, so every Get call depends on the ones before it. When
' CustomJctDataOnly is set, it skips the optimization, cost, thermal link and transient sections.
' It also applies conversions that depend on OrigFileAppNum and ConvertFromVer. Near the end it
' calls SetupHexTubeObj, which rebuilds mvarHexTubeObj from the tube fields just read, and it
' keeps LoadFlag True until the final base area step.
Partial Friend Class HeatExchanger

    ''' <summary>
    ''' The order of the Get calls below is the record layout. Adding, removing or reordering one
    ''' shifts every later field by one position. ErrFlag is passed to every read and is tested only
    ''' once, before the reference density fields.
    ''' </summary>
    Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As appNumbers = appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0.0#)
        Dim NumItems As Integer, IDum As Integer, i As Integer, RealData As Single
        Dim IntData As Integer, StringData As String
        Dim TubeMatlIntType As Integer, DiaPlusWalln As Integer, NumTubes As Integer, NumPlugged As Integer
        Dim SaveLoadFlag As Boolean, SaveUseCustHexLossOnly As Boolean
        Dim SetPressureTo0 As Boolean, SetFlowTo0 As Boolean
        
        ' When EXE_Mode is set, a runtime error in this method does not stop the load; execution
        ' continues with the next statement.
        If EXE_Mode Then
            On Error Resume Next
        End If
        
        ' The caller's LoadFlag is saved here and restored as the last step, so a load started
        ' inside another load hands back the outer state.
        SaveLoadFlag = LoadFlag
        LoadFlag = True
        SetPressureTo0 = False
        SetFlowTo0 = False
        
        GetIntegerData(DataString, IPos, SepType, HexType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, LossType, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, PressureType, ErrFlag)
        GetStringData(DataString, IPos, SepType, PressureUnits, ErrFlag, True)
        ' A pressure type of 0 is only recorded at this point. The actual reset to type 1 with
        ' "None" units and zeroed constants happens after every field has been read and the tube
        ' object has been built.
        If PressureType = 0 Then SetPressureTo0 = True
        GetIntegerData(DataString, IPos, SepType, FlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, FlowUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MaxGraphX, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, CurveFitType, ErrFlag)
         
        GetIntegerData(DataString, IPos, SepType, NumCurveFitConsts, ErrFlag)
        ' This reads exactly NumCurveFitConsts values, for example indexes 0, 1 and 2 for a count
        ' of 3. A count of 0 reads nothing and leaves IPos where it is.
        For i = 0 To NumCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarCurveFitConstant(i), ErrFlag)
        Next i
        GetSingleData(DataString, IPos, SepType, HeatRate, ErrFlag)
        GetStringData(DataString, IPos, SepType, HeatRateUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SecondFlowRate, ErrFlag)  'older "H5"
        GetStringData(DataString, IPos, SepType, SecondFlowRateUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SecondSpecificHeat, ErrFlag)
        GetStringData(DataString, IPos, SepType, SecondSpecificHeatUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SecondInletTemp, ErrFlag)
        GetStringData(DataString, IPos, SepType, SecondInletTempUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SecondArea, ErrFlag)
        GetStringData(DataString, IPos, SepType, SecondAreaUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, SecondConvCoefficient, ErrFlag)
        GetStringData(DataString, IPos, SepType, SecondConvCoefficientUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, DesignFactorHeatTransfer, ErrFlag)
        GetSingleData(DataString, IPos, SepType, mvarUserLossValue, ErrFlag)
        
        'convert form ver2 values
        If OrigFileAppNum = appNumbers.appNumberArrow And ConvertFromVer = 2.0# Then 'this is for Arrow only
            'convert from ver1 to ver2: value was mvarCurveFitConstant(0) for Heater and Cooler
            If (LossType < 2) Then 'Heater or Cooler (user loss or curve fit)
                ' For loss type 0 or 1, a stored constant(0) of 2.5 becomes a user loss value of
                ' 2.5, and constant(0) becomes 0.
                mvarUserLossValue = mvarCurveFitConstant(0)
                mvarCurveFitConstant(0) = 0.0#
            End If
        End If
        'end of ver2-to-ver3 conversions
        
        GetIntegerData(DataString, IPos, SepType, IntData, ErrFlag)
        BaseAreaType = IntData
        GetSingleData(DataString, IPos, SepType, RealData, ErrFlag)
        BaseAreaValue = RealData
        GetStringData(DataString, IPos, SepType, StringData, ErrFlag, True)
        BaseAreaUnits = StringData

        'these events take care of parsing Orifice and Valve Multipliers
        ClearAllLossMultipliers(False)
        ' The multipliers are cleared before the nested parse, so they come only from this record.
        ' The nested parse continues from the same IPos, and the diameter unit factor is set only
        ' after it.
        mvarLossMultipliers.ParseDataSetData(DataString, IPos, True)
        SetLossMultDiamUnitFactor()

        ' The custom definition layout has no optimize flag and no cost description. Reading them
        ' here for a custom record would misalign every later field.
        If Not CustomJctDataOnly Then 'want to skip certain things when reading custom defs (ints seem to make it through as always read fewer)
            GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            GetStringData(DataString, IPos, SepType, StringData, ErrFlag, True)
            JctCostDBDesc = AddFluidComma(StringData, True)
        End If
        
        ' Tube geometry is present only for loss type 4. SetupHexTubeObj uses the same test to
        ' decide whether a tube object is built.
        If LossType = 4 Then
            GetIntegerData(DataString, IPos, SepType, TubeMatlIntType, ErrFlag)
            GetStringData(DataString, IPos, SepType, TubeMaterial, ErrFlag, True)
            GetStringData(DataString, IPos, SepType, TubeSize, ErrFlag, True)
            GetStringData(DataString, IPos, SepType, TubeType, ErrFlag, True)
            ' ConvertFromVer defaults to 0, which is at or below every threshold here. So when no
            ' version is passed, the application number alone decides whether the material, size
            ' and type are converted.
            If (OrigFileAppNum = appNumbers.appNumberFathom And ConvertFromVer <= 7.0#) _
                Or (OrigFileAppNum = appNumbers.appNumberArrow And ConvertFromVer <= 4.0#) _
                Or (OrigFileAppNum = appNumbers.appNumberImpulse And ConvertFromVer <= 4.0#) _
                Or (OrigFileAppNum = appNumbers.appNumberMercury And ConvertFromVer <= 4.0#) _
                Or (OrigFileAppNum = appNumbers.appNumberTitan And ConvertFromVer <= 4.0#) Then
                ConvertOldRENVEVIAMaterial(TubeMaterial, TubeSize, TubeType)
            End If
            
            GetSingleData(DataString, IPos, SepType, TubeID, ErrFlag)
            GetStringData(DataString, IPos, SepType, TubeIDUnits, ErrFlag, True)
            GetStringData(DataString, IPos, SepType, RoughnessDB, ErrFlag, True)
            GetIntegerData(DataString, IPos, SepType, RoughnessType, ErrFlag)
            GetSingleData(DataString, IPos, SepType, Roughness, ErrFlag)
            GetStringData(DataString, IPos, SepType, RoughnessUnits, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, ScaleFactor, ErrFlag)
            ' With TubeMatlIntType 1, the record stores tubes per pass and a plugged count. For
            ' example, 50 tubes, 2 passes and 5 plugged give TotalNumTubes 100 and PctBlockedTubes
            ' 10. With 0 tubes the percentage is set to 0 instead of dividing. Any other type
            ' stores the total and the percentage directly.
            If TubeMatlIntType = 1 Then
                GetIntegerData(DataString, IPos, SepType, NumTubes, ErrFlag)
                GetIntegerData(DataString, IPos, SepType, NumPasses, ErrFlag)
                GetIntegerData(DataString, IPos, SepType, NumPlugged, ErrFlag)
                TotalNumTubes = NumTubes * NumPasses
                If NumTubes <> 0 Then PctBlockedTubes = CSng(NumPlugged / NumTubes * 100.0#) Else PctBlockedTubes = 0.0#
            Else 'linecomplex
                GetIntegerData(DataString, IPos, SepType, TotalNumTubes, ErrFlag)
                GetIntegerData(DataString, IPos, SepType, NumPasses, ErrFlag)
                GetSingleData(DataString, IPos, SepType, PctBlockedTubes, ErrFlag)
            End If
            GetSingleData(DataString, IPos, SepType, TubeLengthPerPass, ErrFlag)
            GetStringData(DataString, IPos, SepType, TubeLengthUnits, ErrFlag, True)
            GetSingleData(DataString, IPos, SepType, AdditionalLossFactor, ErrFlag)

        End If
        
        'the order of these has been changed in Ver 2
        GetStringData(DataString, IPos, SepType, HeatRateRawDataFileName, ErrFlag, True)
        GetStringData(DataString, IPos, SepType, HeatRateCurveUnits, ErrFlag, True)
        GetIntegerData(DataString, IPos, SepType, HeatRateFlowType, ErrFlag)
        GetStringData(DataString, IPos, SepType, HeatRateFlowUnits, ErrFlag, True)
        ' As with the pressure type, a heat rate flow type of 0 is acted on only after parsing has
        ' finished.
        If HeatRateFlowType = 0 Then SetFlowTo0 = True
        GetSingleData(DataString, IPos, SepType, HeatRateMaxGraphX, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, HeatRateCurveFitType, ErrFlag)
         
        GetIntegerData(DataString, IPos, SepType, NumHeatRateCurveFitConsts, ErrFlag)
        ' This follows the same count rule as the pressure curve: only NumHeatRateCurveFitConsts
        ' values are consumed.
        For i = 0 To NumHeatRateCurveFitConsts - 1
            GetSingleData(DataString, IPos, SepType, mvarHeatRateCurveFitConstant(i), ErrFlag)
        Next i
        
    ' frmThermalHEX checks for NumThermalHEXSections = 1 to set to what is read the first time from the SysParams file
        If Not CustomJctDataOnly Then 'want to skip certain things when reading custom defs (ints seem to make it through as always read fewer)
            ' The thermal link number is absent from custom definition records.
            GetIntegerData(DataString, IPos, SepType, LinkThermalToHexNumber, ErrFlag)
        End If
        GetIntegerData(DataString, IPos, SepType, NumThermalHexSections, ErrFlag)
        GetIntegerData(DataString, IPos, SepType, IntData, ErrFlag)
        ' The reference density fields are read only while ErrFlag is still 0 after the preceding
        ' read. An error there leaves RefDensityType, its value and its units as they were.
        If ErrFlag = 0 Then 'this is the last one
            RefDensityType = IntData
            GetSingleData(DataString, IPos, SepType, RefDensityUserValue, ErrFlag)
            GetStringData(DataString, IPos, SepType, RefDensityUserUnits, ErrFlag, True)
            
        End If
        
        ' Custom definitions have no dependent values, special condition, repeat settings,
        ' absolute time, events or transient data, so this whole block is skipped for them.
        If Not CustomJctDataOnly Then 'if not loading custom stuff
            GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            GetIntegerData(DataString, IPos, SepType, TransientSpecialCondition, ErrFlag)
            
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
            GetIntegerData(DataString, IPos, SepType, AbsoluteTime, ErrFlag)
            
            ' This reads two event definitions, indexes 0 and 1. Each has eight fields in the same
            ' order.
            For i = 0 To 1
                GetIntegerData(DataString, IPos, SepType, mvarEventParameter(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventOperator(i), ErrFlag)
                GetSingleData(DataString, IPos, SepType, mvarEventValue(i), ErrFlag)
                GetStringData(DataString, IPos, SepType, mvarEventValueUnits(i), ErrFlag, True)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(i), ErrFlag)
                GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(i), ErrFlag)
                
            Next
            'reading raw data is handled by events (Set mvarTransientData...)
            ClearAllTransientData(0, False)
            mvarTransientData(0).ParseDataSetData(DataString, IPos, True)
            ClearAllTransientData(1, False)
            mvarTransientData(1).ParseDataSetData(DataString, IPos, True)
        End If
        
        ' The overall U calculation fields follow and are read for custom and full records alike.
        GetIntegerData(DataString, IPos, SepType, OverallUCalculationMode, ErrFlag)
        GetSingleData(DataString, IPos, SepType, MetalConductivity, ErrFlag)
        GetStringData(DataString, IPos, SepType, MetalConductivityUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MetalThickness, ErrFlag)
        GetStringData(DataString, IPos, SepType, MetalThicknessUnits, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, ConvectionCoeff_Ref, ErrFlag)
        GetStringData(DataString, IPos, SepType, ConvectionCoeffUnits_Ref, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, MassFlow_Ref, ErrFlag)
        GetStringData(DataString, IPos, SepType, MassFlowUnits_Ref, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, DynamicViscosity_Ref, ErrFlag)
        GetStringData(DataString, IPos, SepType, DynamicViscosityUnits_Ref, ErrFlag, True)
        GetSingleData(DataString, IPos, SepType, ReynoldsRatioExponent, ErrFlag)
        GetSingleData(DataString, IPos, SepType, SecondConvectionCoefficient, ErrFlag)
        GetStringData(DataString, IPos, SepType, SecondConvectionCoefficientUnits, ErrFlag, True)
        
        ' This runs after every tube and length field has been assigned, because the tube object
        ' copies those values when it is built.
        SetupHexTubeObj()
        'need to reset these here because units read from file may screw up
        If SetPressureTo0 Then
            PressureType = 1
            PressureUnits = "None"
            FlowType = 1
            FlowUnits = "None"
            For i = 0 To NumCurveFitConsts - 1
                mvarCurveFitConstant(i) = 0.0#
            Next i
            'break these out so if one is none, the other is unaffected
        End If
        
        If SetFlowTo0 Then
            HeatRateFlowType = 1
            HeatRateFlowUnits = "None"
            For i = 0 To NumHeatRateCurveFitConsts - 1
                mvarHeatRateCurveFitConstant(i) = 0.0#
            Next i
        End If
        
        ' A loss type of 2 is turned into type 1 with a zero user loss value. When there is a
        ' parent junction index above 0, that junction is also marked as not defined.
        If Me.LossType = 2 Then
            Me.LossType = 1
            Me.LossValueUser = 0.0#
            If Me.ParentJctIndex > 0 Then
                JctObj(Me.ParentJctIndex).Defined = False
            End If
        End If
        
        ' CalcBaseArea runs with LoadFlag False, after the section count has been defaulted. Only
        ' then is the caller's LoadFlag put back.
        LoadFlag = False
        ' A section count of 0 or below is replaced by the solution-wide value
        ' SolutionData.NumHEXThermSections.
        If Me.NumThermalHexSections < 1 Then
            Me.NumThermalHexSections = SolutionData.NumHEXThermSections
        End If
        CalcBaseArea()
        LoadFlag = SaveLoadFlag
    End Sub
    
    ''' <summary>
    ''' This must be called after the tube fields are set, because it copies them at the moment of
    ''' the call. Later changes to TubeID or similar fields do not reach the object until it is
    ''' called again.
    ''' </summary>
    Public Sub SetupHexTubeObj()
        'when a custom hex is parsed, this sub should make sure all propertires are set correctly to pipeprops for calculations
        If EXE_Mode Then
            On Error Resume Next
        End If
        
        ' Any earlier tube object is dropped first. For every loss type other than 4,
        ' mvarHexTubeObj is therefore left as Nothing.
        mvarHexTubeObj = Nothing
        If LossType = 4 Then
            mvarHexTubeObj = New Pipe_Cls
            With mvarHexTubeObj
                'want this hex tube instance to be excluded from database and not generate error messages if it doesn't load
                .ThisIsATempObj = True
                .Geometry = 0
                .Material = TubeMaterial
                .Size = TubeSize
                .MaterialType = TubeType
                .ID = TubeID
                .IDUnits = TubeIDUnits
                .RoughnessDB = RoughnessDB
                .RoughnessType = RoughnessType
                .Roughness = Roughness
                .RoughnessUnits = RoughnessUnits
                ' The scale factor is stored under the diaInput index of ScalingFactor.
                .ScalingFactor(diaChangeEnum.diaInput) = ScaleFactor
                .LengthUnits = TubeLengthUnits
                ' Only one length segment is added, using the length of a single pass, even when
                ' NumPasses is greater than 1.
                .AddLengthSegment(TubeLengthPerPass, 0.0#)
                .WorkspaceID = -1
                ' This is called last so that it sees the final ID, units, roughness and scaling
                ' values assigned above.
                .ResetPipeIDandArea()
            End With
        End If
    End Sub
    

End Class
