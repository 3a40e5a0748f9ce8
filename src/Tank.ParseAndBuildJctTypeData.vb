' Reads, writes and resets the type-specific data of a tank junction, which is held as one
' comma-separated string. ParseJctTypeData reads fields one by one, and each reader moves the
' shared IPos cursor forward. BuildJctTypeData writes the same fields in the same order, so a
' field added to one must be added at the same place in the other. InitializeJctType sets the
' defaults, sizes the per-pipe arrays and creates the RawDataSet objects that parsing fills, so it
' must run before parsing. When CustomJctDataOnly is set, both sides skip the per-pipe, cost and
' transient blocks, so writer and reader must agree on that flag.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Text

Partial Friend Class Tank
	
	
	''' <summary>
	''' Each ModelFileRead_Mod reader takes the next field at IPos, stores it in the given ByRef
	''' target and moves IPos past it. Any field read out of order shifts every later value into the
	''' wrong member. ErrFlag is passed to every reader, and nothing here checks it between reads.
	''' </summary>
	Public Sub ParseJctTypeData(ByRef DataString As String, ByRef IPos As Integer, ByRef SepType As Integer, ByRef CustomJctDataOnly As Boolean, ByRef DataStringVersion As Integer, ByRef ErrFlag As Integer, Optional ByRef OrigFileAppNum As GlobalDeclarations.appNumbers = GlobalDeclarations.appNumbers.appNumberCurrent, Optional ByRef ConvertFromVer As Single = 0)
		
		Dim PipeNum As Integer
		Dim Junk As String
		Dim IValue, EventNum As Integer
		Dim SingleValue As Single
		Dim PCV As Boolean
		
		' With On Error Resume Next, a read that throws skips only that statement. Parsing then
		' goes on and the target keeps its earlier or default value.
		If EXE_Mode Then On Error Resume Next
		
		' PCV is true only for a file from an app other than appNumberXStream with ConvertFromVer
		' exactly 2. That layout has no per-pipe loss type, R_D or depth, no depth pair, no
		' density pair, no UsePipeElevation and no cost fields, so every If Not PCV block skips
		' reading them.
		PCV = False
		If OrigFileAppNum <> GlobalDeclarations.appNumbers.appNumberXStream Then
			If ConvertFromVer = 2 Then
				PCV = True
			End If
		End If
		
		If Not CustomJctDataOnly Then
			' Pipes are indexed from 1. The arrays come from the ReDim in InitializeJctType with
			' upper bound mvarMaxNumPipes, so this loop needs NumJctTypePipes to be no more than
			' that bound.
			For PipeNum = 1 To NumJctTypePipes
				ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, mvarK_In(PipeNum), ErrFlag)
				ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, mvarK_Out(PipeNum), ErrFlag)
				If Not PCV Then
					ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarLossType(PipeNum), ErrFlag)
					ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, mvarR_D(PipeNum), ErrFlag)
					ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, mvarPipeDepthElev(PipeNum), ErrFlag)
				End If
			Next PipeNum
		End If
		
		If Not PCV Then
			' The depth value is read into SingleValue and thrown away, which only advances the
			' cursor. BuildJctTypeData writes a literal 0 in this slot.
			ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, SingleValue, ErrFlag)
			ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, DepthUnits, ErrFlag)
		End If
		
		' Surface pressure, its units and the temperature pair are read even on the PCV path,
		' because that layout has them too.
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, SurfacePressure, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, SurfacePressureUnits, ErrFlag)
		If Not PCV Then
			ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, Density, ErrFlag)
			ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, DensityUnits, ErrFlag)
		End If
		
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, Temperature, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, TemperatureUnits, ErrFlag)
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, BalanceEnergy, ErrFlag)
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, BalanceConcentration, ErrFlag)

        If Not PCV Then
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, UsePipeElevation, ErrFlag)
        End If

        If Not CustomJctDataOnly And Not PCV Then
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarOptimizeFlag, ErrFlag)
            ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, Junk, ErrFlag)
            ' Text fields go through CommonStrings.AddFluidComma on read and through
            ' RemoveFluidComma on write. These two calls must stay paired, or the text changes on
            ' each save and load.
            JctCostDBDesc = CommonStrings.AddFluidComma(Junk)
        End If
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, Junk, ErrFlag)
		FluidName = CommonStrings.AddFluidComma(Junk)
		
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, TankType, ErrFlag)
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, LiquidSurfaceType, ErrFlag)
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, LiquidElevation, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, LiquidElevationUnits, ErrFlag)
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, KnownParametersInitially, ErrFlag)
		
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, TankElevationBottom, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, TankElevationBottomUnits, ErrFlag)
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, TankHeight, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, TankHeightUnits, ErrFlag)
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, UseTankVolumeData, ErrFlag)

        ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, TankArea, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, TankAreaUnits, ErrFlag)
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, PolytropicConstant, ErrFlag)
		
		' The old volume points are cleared before the nested data set is parsed, so earlier
		' points are not mixed with the new ones. ParseDataSetData takes only the string and the
		' cursor, not SepType.
		ClearAllTankVolumeData()
		mvarTankVolumeData.ParseDataSetData(DataString, IPos)
		
		If Not CustomJctDataOnly Then
			' This whole block exists only in full-data strings. In a custom-only string, HeatType
			' comes straight after the tank volume data set.
			ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, TransientModel, ErrFlag)
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, PctDependentValues, ErrFlag)
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, TransientSpecialCondition, ErrFlag)
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(0), ErrFlag)
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarRepeatTransient(1), ErrFlag)
            ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, AbsoluteTime, ErrFlag)

            For EventNum = 0 To 1
                ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarEventParameter(EventNum), ErrFlag)
				ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarEventOperator(EventNum), ErrFlag)
				ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, mvarEventValue(EventNum), ErrFlag)
				ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, mvarEventValueUnits(EventNum), ErrFlag)
				ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarEventFirstLocation(EventNum), ErrFlag)
				ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarEventFirstObject(EventNum), ErrFlag)
				ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarEventSecondLocation(EventNum), ErrFlag)
				ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, mvarEventSecondObject(EventNum), ErrFlag)
				
			Next EventNum
			
			' Each transient table is reset to one Y group with no points before its nested data
			' is parsed from the current cursor. Table 0 is read before table 1, matching the
			' write order.
			ClearAllTransientData(0)
			mvarTransientData(0).ParseDataSetData(DataString, IPos)
			
			
			ClearAllTransientData(1)
			mvarTransientData(1).ParseDataSetData(DataString, IPos)
			
			If Not CustomJctDataOnly Then
                ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, PressureMax, ErrFlag)
                ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, PressureMaxUnits, ErrFlag)
                ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, PressureMin, ErrFlag)
                ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, PressureMinUnits, ErrFlag)
            End If
		End If
		' These trailing fields are read in every mode, so they are always the last entries in the
		' string.
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, HeatType, ErrFlag)
		ModelFileRead_Mod.GetSingleData(DataString, IPos, SepType, InitialTankVolume, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, InitialTankVolume_Units, ErrFlag)
		ModelFileRead_Mod.GetIntegerData(DataString, IPos, SepType, FiniteTankThermodynamics, ErrFlag)
		ModelFileRead_Mod.GetBooleanData(DataString, IPos, SepType, UpdateDensityWithTemperature, ErrFlag)
		ModelFileRead_Mod.GetStringData(DataString, IPos, SepType, FiniteTankHeat_Units, ErrFlag)
		ModelFileRead_Mod.GetBooleanData(DataString, IPos, SepType, KnownInitialConditions, ErrFlag)
        ModelFileRead_Mod.GetBooleanData(DataString, IPos, SepType, UseHighAccuracyTransientMethod, ErrFlag)

        ' Unless values are percent-dependent, the Y units of each transient table that has points
        ' are set to the units of the quantity it holds. For example, TankType 1 makes both
        ' non-empty tables use SurfacePressureUnits. An empty table keeps "None".
        If Not CustomJctDataOnly Then
			If PctDependentValues = 0 Then
				Select Case TankType
					Case 0
                        ' For TankType 0, the transient model picks the units: 1 copies
                        ' LiquidElevationUnits and 2 copies SurfacePressureUnits. Model 3 only
                        ' calls WriteLog and leaves the units as parsed, as does any other model
                        ' value.
                        If TransientModel = 1 Then 'liquid elevation model
                            If mvarTransientData(0).NumDataPoints > 0 Then mvarTransientData(0).YUnits(1) = LiquidElevationUnits
                            If mvarTransientData(1).NumDataPoints > 0 Then mvarTransientData(1).YUnits(1) = LiquidElevationUnits
                        ElseIf TransientModel = 2 Then 'surface pressure model
                            If mvarTransientData(0).NumDataPoints > 0 Then mvarTransientData(0).YUnits(1) = SurfacePressureUnits
                            If mvarTransientData(1).NumDataPoints > 0 Then mvarTransientData(1).YUnits(1) = SurfacePressureUnits
                        ElseIf TransientModel = 3 Then 'adiabatic model
                            WriteLog()
                        End If
                    Case 1
                        If mvarTransientData(0).NumDataPoints > 0 Then mvarTransientData(0).YUnits(1) = SurfacePressureUnits
                        If mvarTransientData(1).NumDataPoints > 0 Then mvarTransientData(1).YUnits(1) = SurfacePressureUnits
                    Case 2
                        ' With KnownHeatAndVolume the table units stay as parsed. Every other
                        ' thermodynamic setting takes PressureMaxUnits.
                        If FiniteTankThermodynamics = FiniteTankThermodynamicType.KnownHeatAndVolume Then
                        Else 'Adiabatic or Known Heat
                            If mvarTransientData(0).NumDataPoints > 0 Then mvarTransientData(0).YUnits(1) = PressureMaxUnits
                            If mvarTransientData(1).NumDataPoints > 0 Then mvarTransientData(1).YUnits(1) = PressureMaxUnits
                        End If
                End Select
			End If
		End If
		
		' For a file from appNumberFathom opened where GetAppNumber() is not 1, TankType 2 becomes
		' 0. The unit sync above has already run with the old TankType.
		If OrigFileAppNum = GlobalDeclarations.appNumbers.appNumberFathom Then
			
			If GetAppNumber() <> 1 Then
				If TankType = 2 Then
					TankType = 0
				End If
			End If
		End If
		
		' This runs after the Fathom conversion, so for these versions it wins over it. The liquid
		' elevation and its units are copied from the parent junction, JctObj(ParentJctIndex),
		' replacing whatever was parsed.
		If DataStringVersion <= 1 Then
            TankType = 0 'older version finite tank was the only liquid head model
            LiquidElevationUnits = JctObj(ParentJctIndex).ElevationUnits
            LiquidElevation = JctObj(ParentJctIndex).Elevation
        End If
        SetInitialElevationData()

        Exit Sub
		
	End Sub
	
    Private Sub SetInitialElevationData()

    End Sub
	
	''' <summary>
	''' With TerminateObject set, the table reference is just released. Otherwise the table is
	''' emptied, given NumYGroups Y groups with units "None" for groups 1 to NumYGroups, and its X
	''' units are set from ParameterData.PreferredUnits(24). The table must already exist, because
	''' the With block uses it directly.
	''' </summary>
	Public Sub ClearAllTransientData(ByRef Index As Integer, Optional ByRef TerminateObject As Boolean = False, Optional ByVal NumYGroups As Integer = 1)
		
		If TerminateObject Then
			mvarTransientData(Index) = Nothing
        Else
            With mvarTransientData(Index)
                .ClearAllXYData()
                .ResetNumYGroups(NumYGroups)
                .XUnits = ParameterData.PreferredUnits(24)
                For i As Integer = 1 To NumYGroups
                    .YUnits(i) = "None"
                Next
            End With
        End If

		
	End Sub
	
	''' <summary>
	''' Adds one time/value point to transient table Index (0 or 1 here) through AddXYData, passing
	''' the fixed arguments 1 and -2.
	''' </summary>
	Public Sub AddTransientData(ByRef Index As Integer, ByRef Time As Single, ByRef Trans As Single)
		
		Dim XYDupResult As Integer

		If EXE_Mode Then On Error Resume Next

		With mvarTransientData(Index)
            XYDupResult = .AddXYData(Time, Trans, 1, -2)
		End With
		
	End Sub
    ''' <summary>
    ''' Works like ClearAllTransientData but always gives one Y group, with X units "feet". Parsing
    ''' calls this before reading the volume data set.
    ''' </summary>
    Public Sub ClearAllTankVolumeData(Optional ByRef TerminateObject As Boolean = False)

        If TerminateObject Then
            mvarTankVolumeData = Nothing
        Else
            With mvarTankVolumeData
                .ClearAllXYData()
                .ResetNumYGroups(1)
                .XUnits = "feet"
                .YUnits(1) = "None"
            End With
        End If


    End Sub

    ''' <summary>
    ''' Sends the type name, the pipe limit and a SpcCond of -1 back through the ByRef parameters,
    ''' then resets every tank field to its default. It creates new data set objects, so any earlier
    ''' tables are dropped.
    ''' </summary>
    Public Sub InitializeJctType(ByRef JctName As String, ByRef MaxNumPipes As Integer, ByRef SpcCond As Integer)
		
		Dim J As Integer

		If EXE_Mode Then On Error Resume Next

		JctName = JctTypeName
        MaxNumPipes = mvarMaxNumPipes
        SpcCond = -1

        mvarMaxNumPipes = MaxNumPipes
		' ReDim without Preserve throws away earlier values and zero-fills each array with bounds
		' 0 to mvarMaxNumPipes. Slot 0 is allocated, but the pipe loops here start at 1.
		ReDim mvarK_In(mvarMaxNumPipes)
		ReDim mvarK_Out(mvarMaxNumPipes)
		ReDim mvarLossType(mvarMaxNumPipes)
		ReDim mvarR_D(mvarMaxNumPipes)
		ReDim mvarPipeDepthElev(mvarMaxNumPipes)
		ReDim mvarPipeDepthFt(mvarMaxNumPipes)
		DepthUnits = "None"
		SurfacePressure = 1
		SurfacePressureUnits = "None"
		DensityUnits = "None"
		TemperatureUnits = "None"
		BalanceEnergy = False
		BalanceConcentration = False
        UsePipeElevation = 0
		UseTankVolumeData = False
		' A new RawDataSet replaces the volume table here, because ClearAllTankVolumeData and
		' ParseDataSetData both expect the object to exist.
		mvarTankVolumeData = New RawDataSet
		
		With mvarTankVolumeData
			.ResetNumYGroups(1)
			.XUnits = "feet"
			.YUnits(1) = "None"
		End With
		TankType = 0
        KnownParametersInitially = 0
		IsReferencePressure = True
		LiquidElevationUnits = "None"
		TankElevationBottom = 0
		TankElevationBottomUnits = "None"
		TankHeight = 0
		TankHeightUnits = "None"
		PolytropicConstant = 1
		LiquidSurfaceType = 0
		TankArea = 0
		TankAreaUnits = "None"
		PressureMax = 0
		PressureMaxUnits = "None"
		PressureMin = 0
		PressureMinUnits = "None"
		
		HeatType = 0
		InitialTankVolume = 0
		InitialTankVolume_Units = "None"
		FiniteTankHeat_Units = "None"
		FiniteTankThermodynamics = FiniteTankThermodynamicType.Adiabatic
		KnownInitialConditions = True
		UseHighAccuracyTransientMethod = False
		mvarOptimizeFlag = 0 ' default that cost not changed
		JctCostDBDesc = "NA"
		FluidName = "None"
		
		' Both transient tables are created and the event selectors for both events are set to -1.
		' This loop covers the same two indices, 0 and 1, that parse and build walk through.
		For J = 0 To 1
			mvarTransientData(J) = New RawDataSet
			
			mvarTransientData(J).ResetNumYGroups(1)
			mvarTransientData(J).XUnits = ParameterData.PreferredUnits(24)
			mvarTransientData(J).YUnits(1) = "None"
			mvarEventParameter(J) = -1
			mvarEventOperator(J) = -1
			mvarEventValueUnits(J) = "None"
			mvarEventFirstLocation(J) = -1
			mvarEventFirstObject(J) = -1
			mvarEventSecondLocation(J) = -1
			mvarEventSecondObject(J) = -1
		Next J
		PctDependentValues = 0
		TransientSpecialCondition = 0
		mvarRepeatTransient(0) = 0
		mvarRepeatTransient(1) = 0
		AbsoluteTime = 0
		TransientModel = 0
		UpdateDensityWithTemperature = True
		JctHasPipeValues = True
		JctHasRestrictedArea = False
		JctHasConstraints = False
		JctHasEvents = True
		JctHasCostData = True
		JctSupportsSpecialCondition = False
		JctSupportsTransientData = True 'Force the data sheets to come up
        JctSupportsTransientDataInOutfile = False
        JctSupportsReferencePressure = False 'Forces Reference Pressure Flag from DataSheet
		JctDirectionalType = False
		NumTransientOutput = 0 'Default for No Summary of Transient Output
        NumTransientDataTypes = 0

    End Sub

    ''' <summary>
    ''' Every field, the first included, is written after a comma, so a non-empty result starts with
    ''' ",". For example, in custom-only mode the text begins with ",0," followed by DepthUnits.
    ''' Numbers go through ToSTR and then CDecimalWrite, and the trailing flags through
    ''' CBooleanWrite. Writing always uses the full non-PCV layout.
    ''' </summary>
    Public Function BuildJctTypeData(Optional ByRef CustomJctDataOnly As Boolean = False) As String

        Dim PipeNum As Integer
		Dim EventNum As Integer
		
		Dim Temp As New StringBuilder

        If EXE_Mode Then On Error Resume Next

        Temp.Append("")

        If Not CustomJctDataOnly Then
            For PipeNum = 1 To NumJctTypePipes
                Temp.Append("," & CDecimalWrite(ToSTR(mvarK_In(PipeNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarK_Out(PipeNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarLossType(PipeNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarR_D(PipeNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarPipeDepthElev(PipeNum))))
            Next PipeNum
        End If

        ' A placeholder 0 fills the depth slot, which the parser reads and throws away.
        Temp.Append("," & "0") 'DepthFt
		Temp.Append("," & DepthUnits.Trim)
		Temp.Append("," & CDecimalWrite(ToSTR(SurfacePressure)))
		Temp.Append("," & SurfacePressureUnits.Trim)
        Temp.Append("," & CDecimalWrite(ToSTR(Density)))
		Temp.Append("," & DensityUnits.Trim)
		Temp.Append("," & CDecimalWrite(ToSTR(Temperature)))
		Temp.Append("," & TemperatureUnits.Trim)
		' These flags are written as numbers, because the parser reads them back with
		' GetIntegerData.
		Temp.Append("," & CDecimalWrite(ToSTR(BalanceEnergy)))
		Temp.Append("," & CDecimalWrite(ToSTR(BalanceConcentration)))
        Temp.Append("," & CDecimalWrite(ToSTR(UsePipeElevation)))
        If Not CustomJctDataOnly Then
            Temp.Append("," & CDecimalWrite(ToSTR(mvarOptimizeFlag)))
            Temp.Append("," & RemoveFluidComma(JctCostDBDesc))
        End If
        Temp.Append("," & RemoveFluidComma(FluidName))
        
        Temp.Append("," & CDecimalWrite(ToSTR(TankType)))
		Temp.Append("," & CDecimalWrite(ToSTR(LiquidSurfaceType)))
		Temp.Append("," & CDecimalWrite(ToSTR(LiquidElevation)))
		Temp.Append("," & LiquidElevationUnits.Trim)
		Temp.Append("," & CDecimalWrite(ToSTR(KnownParametersInitially)))
		
		Temp.Append("," & CDecimalWrite(ToSTR(TankElevationBottom)))
		Temp.Append("," & TankElevationBottomUnits.Trim)
		Temp.Append("," & CDecimalWrite(ToSTR(TankHeight)))
		Temp.Append("," & TankHeightUnits.Trim)
        
        Temp.Append("," & CDecimalWrite(ToSTR(UseTankVolumeData)))

        Temp.Append("," & CDecimalWrite(ToSTR(TankArea)))
		Temp.Append("," & TankAreaUnits.Trim)
		Temp.Append("," & CDecimalWrite(ToSTR(PolytropicConstant)))

        ' The nested volume table adds its own text from BuildDataSetData, and the parser's
        ' ParseDataSetData reads it back at the same position.
        Temp.Append("," & mvarTankVolumeData.BuildDataSetData)

        If Not CustomJctDataOnly Then
            Temp.Append("," & CDecimalWrite(ToSTR(TransientModel)))
            Temp.Append("," & CDecimalWrite(ToSTR(PctDependentValues)))
            Temp.Append("," & CDecimalWrite(ToSTR(TransientSpecialCondition)))
            Temp.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(0))))
            Temp.Append("," & CDecimalWrite(ToSTR(mvarRepeatTransient(1))))
            Temp.Append("," & CDecimalWrite(ToSTR(AbsoluteTime)))

            For EventNum = 0 To 1
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventParameter(EventNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventOperator(EventNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventValue(EventNum))))
                Temp.Append("," & mvarEventValueUnits(EventNum).Trim)
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventFirstLocation(EventNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventFirstObject(EventNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventSecondLocation(EventNum))))
                Temp.Append("," & CDecimalWrite(ToSTR(mvarEventSecondObject(EventNum))))

            Next EventNum

            ' Table 0 comes before table 1, the same order the parser reads them in.
            Temp.Append("," & mvarTransientData(0).BuildDataSetData)


            Temp.Append("," & mvarTransientData(1).BuildDataSetData)
            Temp.Append("," & CDecimalWrite(ToSTR(PressureMax)))
            Temp.Append("," & PressureMaxUnits.Trim)
            Temp.Append("," & CDecimalWrite(ToSTR(PressureMin)))
            Temp.Append("," & PressureMinUnits.Trim)
        End If
		' HeatType and FiniteTankThermodynamics are turned into text by implicit conversion, which
		' Option Strict Off allows, and are not passed through CDecimalWrite.
		Temp.Append("," & HeatType)
		Temp.Append("," & CDecimalWrite(ToSTR(InitialTankVolume)))
		Temp.Append("," & InitialTankVolume_Units.Trim)
		Temp.Append("," & FiniteTankThermodynamics)
        Temp.Append("," & CBooleanWrite(UpdateDensityWithTemperature))
		Temp.Append("," & FiniteTankHeat_Units.Trim)
		Temp.Append("," & CBooleanWrite(KnownInitialConditions))
        Temp.Append("," & CBooleanWrite(UseHighAccuracyTransientMethod))

        Return Temp.ToString()

    End Function

End Class
